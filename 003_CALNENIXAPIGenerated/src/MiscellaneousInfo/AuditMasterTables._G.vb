Imports System.ComponentModel
Imports System.Runtime.Serialization

Imports CALNENIX.API.Core
Imports CALNENIX.API.MiscellaneousInfo
Imports CALNENIX.Enumerations


Namespace MiscellaneousInfo

''' <summary>
''' Collection of audit master table records, marked serializable and list-bindable so it can be
''' saved and bound to grids.
''' </summary>
<Serializable()> _
<Bindable(True)> _
<Description("A collection of Audit Master Table objects")> _
<ListBindable(True)> _
Public Class AuditMasterTables
    Inherits BusinessObjectCollection
    Implements IAuditMasterTables

#Region "Constructors and Initialization"

    Public Sub New()
		
        MyBase.New()
		
    End Sub

    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.new(OrgId, OrgUnitId)

    End Sub

    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
        MyBase.new(Name, ParentObject)
        
    End Sub

    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' The default name is applied only when no name was given, so a name passed to the constructor
    ''' is kept.
    ''' </summary>
    Protected Overrides Sub InitializeClass()

        If Name.Length = 0 Then
            Name = "AuditMasterTables"
        End If

        Me.CalnenixNamespace = NamespaceEnum.MiscellaneousInfo

        ' The list and item types are looked up from their interfaces at run time rather than
        ' fixed to these generated classes.
        _ListInterface = GetType(IAuditMasterTables)
        _ListType = [Global].App.GetAPITypeForInterface(_ListInterface)

        _ItemInterface = GetType(IAuditMasterTable)
        _ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)

    End Sub

#End Region


    ''' <summary>
    ''' An index outside 0 to Count - 1 returns Nothing instead of throwing, so callers must check
    ''' the result.
    ''' </summary>
    Public ReadOnly Property Item(ByVal nIndex As Int32) As IAuditMasterTable Implements IAuditMasterTables.Item

        Get

            ' if index is within bounds of list
            If ((nIndex >= 0) And _
            (nIndex < Me.Items.Count)) Then
                Return DirectCast(MyBase.Item(nIndex), IAuditMasterTable)

            Else
                Return Nothing

            End If

        End Get

    End Property

   
    ''' <summary>
    ''' Loads the records whose TableName matches the given value.
    ''' </summary>
    Public Overridable Overloads Sub Fill(
			ByVal TableName As String
            ) Implements IAuditMasterTables.Fill

        ' The filter is reset before the criterion is added; otherwise criteria from an earlier
        ' fill would be combined with this one.
        Me.Filter.Reset()
        
        Me.Filter.Add("TableName", TableName)
        

        Me.Fill()

    End Sub


    ''' <summary>
    ''' Returns the index of the added item as Count - 1, e.g. 3 after adding to a collection of
    ''' three.
    ''' </summary>
    Public Function Add(ByVal Item As IAuditMasterTable) As Integer Implements IAuditMasterTables.Add

        MyBase.Add(DirectCast(Item, IBusinessObject))

        Return (Me.Count - 1)

    End Function

    Public Function AddNew() As IAuditMasterTable Implements IAuditMasterTables.AddNew

        Return DirectCast(MyBase.AddNew(), IAuditMasterTable)

    End Function
    
    ''' <summary>
    ''' The created item is flagged as new before it is returned.
    ''' </summary>
    Public Function CreateNew() As IAuditMasterTable Implements IAuditMasterTables.CreateNew

        Dim Item As IBusinessObject = Me.BaseCreateNew()
        Item.IsNewObjectFlag = True

        Return DirectCast(Item, IAuditMasterTable)

    End Function
    

    Public Sub Remove(ByVal Item As IAuditMasterTable) Implements IAuditMasterTables.Remove

        MyBase.Remove(DirectCast(Item, IBusinessObject))

    End Sub

    
   
    ''' <summary>
    ''' The property names registered here are the keys that AuditMasterTable passes to Getter and
    ''' Setter, and the names listed in its PropertyDescriptors; a rename must be made in all three
    ''' places.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
        Dim objSchema As ISchema = New Schema()


        'Set the interface name
        objSchema.Name = _ListInterface.FullName

        'Now set the caption for the list interface
        
        objSchema.ItemCaption = "Audit Master Table"
        
        objSchema.TableName = "AUD_MASTER_TABLE"
        objSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table
        
        Dim prop As Core.StringValuePropertyInfo
        
			prop = New Core.StringValuePropertyInfo
			With prop
				' Basic PropertyInfo
				.Name = "TableName" ' Name of the property in code
				.ColumnName = "TABLE_NAME" ' ColumnName of property in database (View)
				.Type = GetType(System.String)
				.PropertyType = PropertyTypeEnum.ValueProperty
				.Caption = "Table Name" ' Any prompt or label information that the UI might want
				.Description = "This value property displays the table name." ' Any tooltip information that the UI might want
                
                'ValuePropertyInfo
                .IsValueType = True
                .IsRequired = True
                ' TableName is the first key column and the column that Fill(TableName) filters
                ' on.
                .KeyPosition = 1 	' 1-based index position of this column in the unique index to which it belongs. 
									'Only applies to properties of type Object, Int32, Int64, Decimal & String
                .MaxLength = 30   ' Max length of a string. Only applies to a PropertyInfo of type String.
                
                
                ' Accessors
                .AccessModifier = AccessModifiers.XmlAndDatabase  ' Allows engine to GET and SET values from and to the database
                .TypeRef = "TABLE_VIEW_NAME"
            
            End With

			objSchema.Add(prop)
            
			prop = New Core.StringValuePropertyInfo
			With prop
				' Basic PropertyInfo
				.Name = "Caption" ' Name of the property in code
				.ColumnName = "CAPTION" ' ColumnName of property in database (View)
				.Type = GetType(System.String)
				.PropertyType = PropertyTypeEnum.ValueProperty
				.Caption = "Caption" ' Any prompt or label information that the UI might want
				.Description = "This value property displays the caption." ' Any tooltip information that the UI might want
                
                'ValuePropertyInfo
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 255   ' Max length of a string. Only applies to a PropertyInfo of type String.
                
                
                ' Accessors
                .AccessModifier = AccessModifiers.XmlAndDatabase  ' Allows engine to GET and SET values from and to the database
                .TypeRef = "LONG_DESCRIPTION"
            
            End With

			objSchema.Add(prop)
        
		
        Dim strAddedBy As Core.StringValuePropertyInfo
        Dim dtmAddedOn As Core.DateValuePropertyInfo
        Dim dtmUpdatedOn As Core.DateValuePropertyInfo
        Dim lngConcurrencyId As Core.LongValuePropertyInfo
        
    
			strAddedBy = New Core.StringValuePropertyInfo
			With strAddedBy
				' Basic PropertyInfo
				.Name = "AddedBy" ' Name of the property in code
				.ColumnName = "ADDOPER" ' ColumnName of property in database (View)
				.Type = GetType(System.String)
				.PropertyType = PropertyTypeEnum.ValueProperty
				.Caption = "Added by" ' Any prompt or label information that the UI might want
				.Description = "This value property displays the name of the person who added the record." ' Any tooltip information that the UI might want
                
                'ValuePropertyInfo
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 20   ' Max length of a string. Only applies to a PropertyInfo of type String.
                ' A lowercase value raises an exception instead of being converted, so user IDs
                ' must be upper-cased before they are set.
                .Capitalization = CapitalizationRuleEnum.ThrowExceptionIfLowerCase 	'Only applies to properties of type String.
                
                ' Accessors
                .AccessModifier = AccessModifiers.XmlAndDatabase  ' Allows engine to GET and SET values from and to the database
                .TypeRef = "USER_ID"
            
            End With

			objSchema.Add(strAddedBy)
        
    ' AddedOn is required, while the modified-by and modified-on columns below are not, so a
    ' record that was never changed may have them empty.
    dtmAddedOn = New Core.DateValuePropertyInfo
    With dtmAddedOn
        ' Basic PropertyInfo
        .Name = "AddedOn" ' Name of the property in code
        .ColumnName = "ADDDATE" ' ColumnName of property in database (View)
        .Type = GetType(System.DateTime)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Added on" ' Any prompt or label information that the UI might want
        .Description = "This value property displays the date the record was added." ' Any tooltip information that the UI might want
        
        'ValuePropertyInfo
        .IsValueType = True
        .IsRequired = True
        
        ' Accessors
        .AccessModifier = AccessModifiers.XmlAndDatabase  ' Allows engine to GET and SET values from and to the database
        .TypeRef = "datetime"
    
    End With

		objSchema.Add(dtmAddedOn)
    

        ' Unlike AddedBy, this column is not required.
        Dim strModdoper As Core.StringValuePropertyInfo
        
			strModdoper = New Core.StringValuePropertyInfo
			With strModdoper
				' Basic PropertyInfo
				.Name = "Moddoper" ' Name of the property in code
				.ColumnName = "MODDOPER" ' ColumnName of property in database (View)
				.Type = GetType(System.String)
				.PropertyType = PropertyTypeEnum.ValueProperty
				.Caption = "Modoper" ' Any prompt or label information that the UI might want
				.Description = "This value property displays the name of the person who modified the record." ' Any tooltip information that the UI might want
                
                'ValuePropertyInfo
                .IsValueType = True
                .MaxLength = 20   ' Max length of a string. Only applies to a PropertyInfo of type String.
                .Capitalization = CapitalizationRuleEnum.ThrowExceptionIfLowerCase 	'Only applies to properties of type String.
                
                ' Accessors
                .AccessModifier = AccessModifiers.XmlAndDatabase  ' Allows engine to GET and SET values from and to the database
                .TypeRef = "USER_ID"
            
            End With

			objSchema.Add(strModdoper)
        
    dtmUpdatedOn = New Core.DateValuePropertyInfo
    With dtmUpdatedOn
        ' Basic PropertyInfo
        .Name = "ChangedOn" ' Name of the property in code
        .ColumnName = "MODDATE" ' ColumnName of property in database (View)
        .Type = GetType(System.DateTime)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Modified on" ' Any prompt or label information that the UI might want
        .Description = "This value property displays the date the record was last modified." ' Any tooltip information that the UI might want
        
        'ValuePropertyInfo
        .IsValueType = True
        
        ' Accessors
        .AccessModifier = AccessModifiers.XmlAndDatabase  ' Allows engine to GET and SET values from and to the database
        .TypeRef = "datetime"
    
    End With

        objSchema.Add(dtmUpdatedOn)
    
			lngConcurrencyId = New Core.LongValuePropertyInfo
			With lngConcurrencyId
				' Basic PropertyInfo
				.Name = "ConcurrencyId" ' Name of the property in code
				.ColumnName = "CONCURRENCY_ID" ' ColumnName of property in database (View)
				.Type = GetType(System.Int64)
				.PropertyType = PropertyTypeEnum.ValueProperty
				.Caption = "Concurrency ID" ' Any prompt or label information that the UI might want
				.Description = "This value property displays the concurrency ID." ' Any tooltip information that the UI might want
                
                'ValuePropertyInfo
                .IsValueType = True
                .IsRequired = True
                ' Starts at 0 and is limited to ±999,999,999,999, twelve digits, which is much
                ' narrower than the Int64 range.
                .DefaultValue = 0
                .MinValue = -999999999999L  '  Only applies to properties of type Int32, Int64, Double
                .MaxValue = 999999999999L   ' Only applies to properties of type Int32, Int64, Double
                
                ' Accessors
                .AccessModifier = AccessModifiers.XmlAndDatabase  ' Allows engine to GET and SET values from and to the database
                .TypeRef = "CONCURRENCY_ID"
            
            End With

			objSchema.Add(lngConcurrencyId)
        
        
			' Detail tables belong to this record as a one-to-many list.
			Dim lstPropDetailTables As New Core.ListPropertyInfo
			lstPropDetailTables.Name = "DetailTables"
			lstPropDetailTables.Type = GetType(IAuditMasterDetailTables)
			lstPropDetailTables.PropertyType = PropertyTypeEnum.ListProperty
			lstPropDetailTables.Caption = ""
			lstPropDetailTables.Description = "This list property displays the detail tables."
			lstPropDetailTables.IsValueType = False

			lstPropDetailTables.Relationship.TargetCollectionInterface = GetType(IAuditMasterDetailTables)
			lstPropDetailTables.Relationship.MinOccurs = 0
			lstPropDetailTables.Relationship.MaxOccurs = 0
			' Detail rows are matched on TableName in both records, with propagation flagged
			' OnAdd.
			lstPropDetailTables.Relationship.Add(New Core.RelationshipPair("TableName", "TableName", True, ValuePropogationFlags.OnAdd))
			lstPropDetailTables.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
			lstPropDetailTables.AccessModifier = AccessModifiers.XmlAndDatabase

			objSchema.Add(lstPropDetailTables)

            
    ' The schema is registered only after all of its properties have been added.
    Schemas.Add(objSchema)
        
    End Sub

#Region "Shared Methods"

    ''' <summary>
    ''' A static PropertyDescriptors on the resolved item type takes precedence; FlattenHierarchy
    ''' lets an inherited static method be found.
    ''' </summary>
    Public Overloads Shared Function PropertyDescriptors() As PropertyDescriptorCollection

        Dim AuditMasterTableType As Type = [Global].App.GetAPITypeForInterface(GetType(IAuditMasterTable))

        ' Use reflection to get the definition in the API.Extender
        Dim mthPropertyDescriptors As System.Reflection.MethodInfo = AuditMasterTableType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)

        If mthPropertyDescriptors Is Nothing Then
            ' If the item type has no such method, all of its properties are returned through
            ' TypeDescriptor.
            Return TypeDescriptor.GetProperties(AuditMasterTableType)
        Else
            ' Invoked with no target and no arguments because the method is static and takes no
            ' parameters.
            Return DirectCast(mthPropertyDescriptors.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
        End If

    End Function


#End Region


End Class

End Namespace
