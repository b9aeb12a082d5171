' Holds a typed list of audit master/detail table items and declares the schema that maps them to
' the AUD_MASTER_DETAIL_TABLE database table. InitializeClass sets the list and item interfaces
' and gets their concrete types through App.GetAPITypeForInterface. InitializeSchema reads
' _ListInterface, so it depends on InitializeClass having run first. The Fill overload narrows
' loading to one key pair through the shared Filter and then calls the base Fill. The typed Add,
' AddNew, CreateNew, Remove and indexer cast between the item interface and IBusinessObject, and
' PropertyDescriptors defers to the item type.
Option Strict Off
Option Explicit On

Imports CALNENIX.Shared
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Core
Imports CALNENIX.API.MiscellaneousInfo

Namespace MiscellaneousInfo

  <Serializable()> _
  <System.ComponentModel.Description("A collection of Audit Master Detail Table objects")> _
  <System.ComponentModel.ListBindable(True)> _
  <System.ComponentModel.Bindable(True)> _
  Public Class AuditMasterDetailTables
    Inherits BusinessObjectCollection
        Implements IAuditMasterDetailTables


#Region " Constructors "

        Public Sub New()
      MyBase.New()
    End Sub
    
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId as String)
    	MyBase.New(OrgId, OrgUnitId)
    End Sub

  Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
    MyBase.New(Name, ParentObject)
  End Sub

  Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
    MyBase.New(info, context)
  End Sub

#End Region


#Region " Initialization "

  Protected Overrides Sub InitializeClass()
    ' A name passed to the Name/ParentObject constructor is kept, and the default list name is
    ' used only when Name is empty.
    If Me.Name.Length = 0 Then Me.Name = "AuditMasterDetailTables"
      Me.CALNENIXNamespace = NamespaceEnum.MiscellaneousInfo
    Me._ListInterface = GetType(IAuditMasterDetailTables)
    ' The concrete list and item types come from the App registry, so they can be classes other
    ' than AuditMasterDetailTables and AuditMasterDetailTable.
    Me._ListType = App.GetAPITypeForInterface(_ListInterface)
    Me._ItemInterface = GetType(IAuditMasterDetailTable)
    Me._ItemType = App.GetAPITypeForInterface(_ItemInterface)
  End Sub

#End Region

  Default Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As IAuditMasterDetailTable
    Get
      ' Any index outside 0 to Count-1, including a negative one, returns Nothing instead of
      ' throwing; with three items, index 3 returns Nothing.
      If (nIndex >= 0) And (nIndex < Me.Items.Count) Then
        Return CType(MyBase.Item(nIndex), IAuditMasterDetailTable)
      End If
      Return Nothing
    End Get
  End Property
    ''' <summary>
    ''' Reset clears any earlier conditions so repeated calls do not stack filters, and the two
    ''' values match key positions 1 and 2 in the schema below.
    ''' </summary>
    Public Overridable Overloads sub Fill( TableName As String  , DetailTable As String  )
            Filter.Reset
    Filter.Add("TableName",TableName)
    Filter.Add("DetailTable",DetailTable)
        Me.Fill()
    End sub  

  Public Overloads Function Add(ByVal Item As IAuditMasterDetailTable) As Integer
    MyBase.Add(CType(Item, IBusinessObject))
    ' The returned index is Count - 1 after the add, which is the last slot; adding to a list of
    ' three items returns 3.
    Return Me.Count - 1
  End Function

  Public Overloads Function AddNew() As IAuditMasterDetailTable
    Return CType(MyBase.AddNew, IAuditMasterDetailTable)
  End Function

  Public Overloads Function CreateNew() As IAuditMasterDetailTable
    ' Unlike AddNew, this builds the object through BaseCreateNew and sets IsNewObjectFlag on it
    ' before returning it.
    Dim bizObject As IBusinessObject = MyBase.BaseCreateNew()
    bizObject.IsNewObjectFlag = true
    Return CType(bizObject, IAuditMasterDetailTable)
  End Function

  Public Overloads Sub Remove(ByVal Item As IAuditMasterDetailTable)
    MyBase.Remove(CType(Item, IBusinessObject))
  End Sub


#Region " InitializeSchema "

  Protected Overrides Sub InitializeSchema()
    Dim schema As ISchema = New Schema()
    ' The schema is named after the full name of the list interface, which InitializeClass must
    ' already have set.
    schema.Name = _ListInterface.FullName
    schema.ItemCaption = "Audit Master Detail Table"
    schema.TableName = "AUD_MASTER_DETAIL_TABLE"
      schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table
    
  Dim info1 As New StringValuePropertyInfo()
 	With info1
 		.Name = "TableName"
  		.ColumnName = "TABLE_NAME"
    	.Type = Gettype(String)
      		.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
					.Caption = "Table Name"
					.Description = "This value property displays the table name."
	  		.IsValueType = True
  		.IsRequired = True
  		' TableName (position 1) and DetailTable (position 2) form the composite key, and Caption
  		' has no key position.
  		.KeyPosition = 1
		' Both key columns hold at most 30 characters and share the TABLE_VIEW_NAME type
		' reference.
		.MaxLength = 30
        ' Every column in this schema gets the Read access modifier, including the three that have
        ' property setters.
        .AccessModifier = Enumerations.AccessModifiers.Read
        .TypeRef = "TABLE_VIEW_NAME"
 	End With
	schema.Add(info1)
    	
  Dim info2 As New StringValuePropertyInfo()
 	With info2
 		.Name = "DetailTable"
  		.ColumnName = "DETAIL_TABLE"
    	.Type = Gettype(String)
      		.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
					.Caption = "Detail Table"
					.Description = "This value property displays the detail table."
	  		.IsValueType = True
  		.IsRequired = True
  		.KeyPosition = 2
		.MaxLength = 30
        .AccessModifier = Enumerations.AccessModifiers.Read
        .TypeRef = "TABLE_VIEW_NAME"
 	End With
	schema.Add(info2)
    	
  Dim info3 As New StringValuePropertyInfo()
 	With info3
 		.Name = "Caption"
  		.ColumnName = "CAPTION"
    	.Type = Gettype(String)
      		.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
					.Caption = "Caption"
					.Description = "This value property displays the caption."
	  		.IsValueType = True
  		.IsRequired = True
  		.MaxLength = 255
        .AccessModifier = Enumerations.AccessModifiers.Read
        .TypeRef = "LONG_DESCRIPTION"
  	End With
	schema.Add(info3)
    	
  Dim info4 As New StringValuePropertyInfo()
 	With info4
 		.Name = "AddedBy"
  		.ColumnName = "ADDOPER"
    	.Type = Gettype(String)
      		.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
					.Caption = "Added by"
					.Description = "This value property displays the name of the person who added the record."
	  		.IsValueType = True
  		.IsRequired = True
  		.MaxLength = 20
  		' Values in this column are upper-cased by the capitalization rule, and ChangedBy uses the
  		' same rule.
  		.Capitalization = CapitalizationRuleEnum.ToUpperCase
        .AccessModifier = Enumerations.AccessModifiers.Read
        .TypeRef = "USER_ID"
  	End With
	schema.Add(info4)
    	
  Dim info5 As New DateValuePropertyInfo()
 	With info5
 		.Name = "AddedOn"
  		.ColumnName = "ADDDATE"
    	.Type = Gettype(Date)
      		.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
					.Caption = "Added on"
					.Description = "This value property displays the date the record was added."
	  		.IsValueType = True
  		' AddedBy and AddedOn are marked required, but ChangedBy and ChangedOn are not, so a
  		' record may have no change data.
  		.IsRequired = True
            .AccessModifier = Enumerations.AccessModifiers.Read
            .TypeRef = "datetime"
  	End With
	schema.Add(info5)
    	
  Dim info6 As New StringValuePropertyInfo()
 	With info6
 		.Name = "ChangedBy"
  		.ColumnName = "MODOPER"
    	.Type = Gettype(String)
      		.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
					.Caption = "Modified by"
					.Description = "This value property displays the name of the person who last modified the record."
	  		.IsValueType = True
  		.MaxLength = 20
  		.Capitalization = CapitalizationRuleEnum.ToUpperCase
        .AccessModifier = Enumerations.AccessModifiers.Read
        .TypeRef = "USER_ID"
  	End With
	schema.Add(info6)
    	
  Dim info7 As New DateValuePropertyInfo()
 	With info7
 		.Name = "ChangedOn"
  		.ColumnName = "MODDATE"
    	.Type = Gettype(Date)
      		.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
					.Caption = "Modified on"
					.Description = "This value property displays the date the record was last modified."
	  		.IsValueType = True
            .AccessModifier = Enumerations.AccessModifiers.Read
            .TypeRef = "datetime"
  	End With
	schema.Add(info7)
    	
  Dim info8 as New LongValuePropertyInfo()
 	With info8
 		.Name = "ConcurrencyId"
  		.ColumnName = "CONCURRENCY_ID"
    	.Type = Gettype(Long)
      		.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
					.Caption = "Concurrency ID"
					.Description = "This value property displays the concurrency ID."
	  		.IsValueType = True
  		.IsRequired = True
  		' The default is 0, and values must lie between -999,999,999,999 and 999,999,999,999,
  		' which fits well inside a Long.
  		.DefaultValue = 0
  		.MinValue = -999999999999
  		.MaxValue = 999999999999
        .AccessModifier = Enumerations.AccessModifiers.Read
        .TypeRef = "CONCURRENCY_ID"
  	End With
	schema.Add(info8)
    	
    	' The schema is registered only after all eight column definitions have been added to it.
    	Schemas.Add(schema)
  End Sub

#End Region

    ''' <summary>
    ''' Looks up a public static PropertyDescriptors on the registered item type, with
    ''' FlattenHierarchy so inherited statics count too, and calls it with no target. When the type
    ''' is AuditMasterDetailTable, this returns its eight sorted bindable descriptors. If no such
    ''' method exists, TypeDescriptor.GetProperties returns every property of the type with no
    ''' filter and no set order.
    ''' </summary>
    Public Shared Overloads Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        Dim method As System.Reflection.MethodInfo
        Dim itemType As System.Type = App.GetAPITypeForInterface(GetType(IAuditMasterDetailTable))
        method = itemType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
        If method Is Nothing Then
            Return System.ComponentModel.TypeDescriptor.GetProperties(itemType)
        End If
        Return CType(method.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
    End Function
  End Class

End Namespace
