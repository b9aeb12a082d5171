' Defines the typed collection of duplicate-customer-group items and the schema that maps the
' item's properties to columns of the CUS_DUP_CUST_GROUP table. InitializeClass sets the
' collection name and looks up the list and item types from their interfaces. InitializeSchema
' then describes each column, its limits and the owned Details relationship. The typed members
' Item, Add, AddNew, CreateNew and Remove forward to the base collection and cast the results to
' the item interface. Fill(id) replaces the current filter with a single id condition before
' loading.
Imports System
Imports System.Collections.Generic
Imports System.Data.SqlClient
Imports System.Reflection
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.Shared
Imports CALNENIX.Enumerations

Namespace CustomerInfo
    ' ** Collection Class **  
    <Serializable()>
    <Bindable(True)>
    <Description("A collection of CustomerDuplicateCustomerGroup objects.")>
    <ListBindable(True)>
    Public Class CustomerDuplicateCustomerGroups
    	Inherits CALNENIX.API.Core.BusinessObjectCollection
    	Implements CALNENIX.API.CustomerInfo.ICustomerDuplicateCustomerGroups
    	
    	Public Sub New()
            
            MyBase.New()
             
        End Sub
        
        ''' <summary>
        ''' Creates the collection scoped to the given organization and organization unit, both of
        ''' which are handed to the base class.
        ''' </summary>
        Public Sub New(OrgId As String, OrgUnitId As String)
        
            MyBase.New(OrgId, OrgUnitId)
            
        End Sub
        
        ''' <summary>
        ''' Creates the collection under a parent object with the given name. It is used when this
        ''' list hangs off another business object.
        ''' </summary>
        Public Sub New(ByVal Name As String, ParentObject As IBusinessObject)
        
            MyBase.New(Name, ParentObject)

        End Sub
        
        ''' <summary>
        ''' Deserialization constructor. It rebuilds the collection entirely through the base class.
        ''' </summary>
        Public Sub New(info As SerializationInfo, ByVal context As StreamingContext)

            MyBase.New(info, context)

        End Sub
        
        ' Initialize base class member variables for types and custom type references via Object.
    	Protected Overrides Sub InitializeClass()
    		' A default name is set only when the name is still empty, so a name that was already
    		' assigned is kept.
    		If Me.Name.Length = 0 Then
    			Me.Name = "CustomerDuplicateCustomerGroups"
    		End If
    		Me.CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.CustomerInfo
    		_ListInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerDuplicateCustomerGroups)
    		' The concrete list and item types are looked up from the interfaces at runtime rather
    		' than fixed in this class. _ListInterface must be set before this lookup, and
    		' InitializeSchema later reads it for the schema name.
    		_ListType = App.GetAPITypeForInterface(_ListInterface)
    		_ItemInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerDuplicateCustomerGroup)
    		_ItemType = App.GetAPITypeForInterface(_ItemInterface)
    	End Sub
    	
    	' Get typed Item by index.
        Public Shadows ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.CustomerInfo.ICustomerDuplicateCustomerGroup 
            Get
                ' An out-of-range index returns Nothing instead of throwing. For example, with
                ' three items, both index 3 and index -1 give Nothing.
                If nIndex >= 0 And nIndex < Me.Items.Count Then
                    Return DirectCast(MyBase.Item(nIndex), CALNENIX.API.CustomerInfo.ICustomerDuplicateCustomerGroup)
                End If
                Return Nothing
            End Get
        End Property
        
        ''' <summary>
        ''' Resetting first drops any earlier filter conditions, so the load is narrowed to this one
        ''' id only. For example, id 42 is added to the filter as the text "42", and then the base
        ''' Fill runs.
        ''' </summary>
        Public Overridable Overloads Sub Fill(ByVal DuplicateCustomerGroupId As Long)
        
            Me.Filter.Reset()
            Me.Filter.Add("DuplicateCustomerGroupId", CStr(DuplicateCustomerGroupId))
            Fill()
        End Sub
        
        ''' <summary>
        ''' Returns Count - 1 after adding, which is the last position. For example, adding to a
        ''' list of 2 items returns 2.
        ''' </summary>
        Public Overloads Function Add(Item as CALNENIX.API.CustomerInfo.ICustomerDuplicateCustomerGroup) As Integer
        
			Mybase.Add(DirectCast(Item, CALNENIX.API.Core.IBusinessObject))
            Return Me.Count - 1
			
        End Function
        
        Public Shadows Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerDuplicateCustomerGroup
        
            Return DirectCast(MyBase.AddNew(), CALNENIX.API.CustomerInfo.ICustomerDuplicateCustomerGroup)
        End Function
        
        ''' <summary>
        ''' Unlike AddNew, this goes through BaseCreateNew and sets IsNewObjectFlag explicitly
        ''' before handing the item back.
        ''' </summary>
        Public Overloads Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerDuplicateCustomerGroup
        
            Dim Item As CALNENIX.API.Core.IBusinessObject = MyBase.BaseCreateNew
            Item.IsNewObjectFlag = True
            Return DirectCast(Item, CALNENIX.API.CustomerInfo.ICustomerDuplicateCustomerGroup)
        End Function
        
        Public Overloads Sub Remove(Item as CALNENIX.API.CustomerInfo.ICustomerDuplicateCustomerGroup)

			MyBase.Remove(DirectCast(Item, CALNENIX.API.Core.IBusinessObject))

        End Sub
                	
    	' Initialize Schema.
    	Protected Overrides Sub InitializeSchema()
		        ' The schema is named after the list interface's full name and is bound directly
		        ' to a database table.
		        Dim schema As ISchema = New Schema()

                schema.Name = Me._ListInterface.FullName
                schema.ItemCaption = "Customer Duplicate Customer Group"
                schema.TableName = "CUS_DUP_CUST_GROUP"
                schema.DatabaseObjectType = CALNENIX.API.Core.DatabaseObjectTypeEnum.Table

	
		' The group id is the first key column and is required. It defaults to 0 and is limited to
		' the range 0 to 999999999999, a range that needs a Long.
		Dim prop0  As CALNENIX.API.Core.LongValuePropertyInfo = New CALNENIX.API.Core.LongValuePropertyInfo
            With prop0
                .Name = "DuplicateCustomerGroupId"
                .ColumnName = "DUP_CUST_GROUP_ID"
                .Type = GetType(Long)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValuePropertyType
                .Caption = "Group Number"
                .Description = "This value property displays the group number."
                .IsValueType = TRUE
                .IsRequired = TRUE
                .KeyPosition = 1
                .DefaultValue = 0
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "NUMERIC_ID"
                .IsAvailableforAdvancedSearch = TRUE
            End With
            schema.Add(prop0)	

		' The count is required and must lie between -99999 and 99999.
		Dim prop1  As CALNENIX.API.Core.IntegerValuePropertyInfo = New CALNENIX.API.Core.IntegerValuePropertyInfo
            With prop1
                .Name = "CustomerCount"
                .ColumnName = "CUSTOMER_COUNT"
                .Type = GetType(Integer)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValuePropertyType
                .Caption = "Potential Duplicate Count"
                .Description = "This value property displays the potential duplicate count."
                .IsValueType = TRUE
                .IsRequired = TRUE
                .DefaultValue = 0
                .MinValue = -99999
                .MaxValue = 99999
                .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "COUNT_SMALL"
            End With
            schema.Add(prop1)	

		' The customer id length comes from a runtime parameter rather than a fixed width. The
		' value is forced to uppercase and padded on the left with "0". For example, with a length
		' of 8, "123" would be held as "00000123".
		Dim prop2  As CALNENIX.API.Core.StringValuePropertyInfo = New CALNENIX.API.Core.StringValuePropertyInfo
            With prop2
                .Name = "RetainedMasterCustomer"
                .ColumnName = "RETAINED_MAST_CUST"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValuePropertyType
                .Caption = "Retained Customer ID"
                .Description = "This value property displays the retained customer ID."
                .IsValueType = TRUE
                .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
                .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.ForceToUppercase
                .PaddingDirection = StringPaddingDirectionEnum.PadLeft
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "CUSTOMER_ID"
            End With
            schema.Add(prop2)	

		' The retained sub id is not marked as required, and it is limited to -999 through 999.
		Dim prop3  As CALNENIX.API.Core.IntegerValuePropertyInfo = New CALNENIX.API.Core.IntegerValuePropertyInfo
            With prop3
                .Name = "RetainedSubCustomer"
                .ColumnName = "RETAINED_SUB_CUST"
                .Type = GetType(Integer)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValuePropertyType
                .Caption = "Sub ID"
                .Description = "This value property displays the retained sub customer ID."
                .IsValueType = TRUE
                .MinValue = -999
                .MaxValue = 999
                .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "SUB_SEQUENCE"
            End With
            schema.Add(prop3)	

		' The merge flag defaults to False and can be used in advanced search.
		Dim prop4  As CALNENIX.API.Core.BooleanValuePropertyInfo = New CALNENIX.API.Core.BooleanValuePropertyInfo
            With prop4
                .Name = "MergeCompletedFlag"
                .ColumnName = "MERGE_COMPLETED_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValuePropertyType
                .Caption = "Merge Completed"
                .Description = "This value property allows setting the MergeCompleted flag."
                .IsValueType = TRUE
                .DefaultValue = FALSE
                .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "YES_NO"
                .IsAvailableforAdvancedSearch = TRUE
            End With
            schema.Add(prop4)	

		Dim prop5  As CALNENIX.API.Core.DateValuePropertyInfo = New CALNENIX.API.Core.DateValuePropertyInfo
            With prop5
                .Name = "MergeDate"
                .ColumnName = "MERGE_DATE"
                .Type = GetType(Date)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValuePropertyType
                .Caption = "Merge Date"
                .Description = "This value property displays the merge date."
                .IsValueType = TRUE
                .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            schema.Add(prop5)	

		' AddedBy and ChangedBy are both forced to uppercase with a 20-character maximum, but only
		' AddedBy is marked as required.
		Dim prop6  As CALNENIX.API.Core.StringValuePropertyInfo = New CALNENIX.API.Core.StringValuePropertyInfo
            With prop6
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValuePropertyType
                .Caption = "Added by"
                .Description = "This value property displays the name of the person who created the record."
                .IsValueType = TRUE
                .IsRequired = TRUE
                .MaxLength = 20
                .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.ForceToUppercase
                .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "USER_ID"
            End With
            schema.Add(prop6)	

		Dim prop7  As CALNENIX.API.Core.DateValuePropertyInfo = New CALNENIX.API.Core.DateValuePropertyInfo
            With prop7
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(Date)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValuePropertyType
                .Caption = "Added on"
                .Description = "This value property displays the date the record was added."
                .IsValueType = TRUE
                .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            schema.Add(prop7)	

		Dim prop8  As CALNENIX.API.Core.StringValuePropertyInfo = New CALNENIX.API.Core.StringValuePropertyInfo
            With prop8
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValuePropertyType
                .Caption = "Modified by"
                .Description = "This value property displays the name of the person who last modified the record."
                .IsValueType = TRUE
                .MaxLength = 20
                .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.ForceToUppercase
                .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "USER_ID"
            End With
            schema.Add(prop8)	

		Dim prop9  As CALNENIX.API.Core.DateValuePropertyInfo = New CALNENIX.API.Core.DateValuePropertyInfo
            With prop9
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(Date)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValuePropertyType
                .Caption = "Modified on"
                .Description = "This value property displays the date the record was last modified."
                .IsValueType = TRUE
                .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            schema.Add(prop9)	

		' The concurrency id follows the same 0 to 999999999999 range and default of 0 as the
		' group id.
		Dim prop10  As CALNENIX.API.Core.LongValuePropertyInfo = New CALNENIX.API.Core.LongValuePropertyInfo
            With prop10
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(Long)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValuePropertyType
                .Caption = "Concurrency ID"
                .Description = "This value property displays the concurrency ID."
                .IsValueType = TRUE
                .DefaultValue = 0
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "CONCURRENCY_ID"
            End With
            schema.Add(prop10)	

		' MatchFunction is a code-list property whose Type is the list class rather than ICode. It
		' is added after the plain value columns, so the schema order differs from the display
		' order used in PropertyDescriptors.
		Dim prop11  As CALNENIX.API.Core.CodePropertyInfo = New CALNENIX.API.Core.CodePropertyInfo
            With prop11
                .Name = "MatchFunction"
                .ColumnName = "MATCH_FUNCTION"
                .IsValueType = TRUE
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CodeListPropertyType
                .Type = GetType(CALNENIX.API.Core.MatchFunctionList)
                .Caption = "Matching Function"
                .Description = "This code property displays the Match Function."
                .IsRequired = TRUE
                .IsAvailableforAdvancedSearch = TRUE
                .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
            End With
            schema.Add(prop11)	

		' Details is a non-value list property with no column of its own. It is linked to the
		' child collection by matching DuplicateCustomerGroupId on both sides.
		Dim prop12  As CALNENIX.API.Core.ListPropertyInfo = New CALNENIX.API.Core.ListPropertyInfo
            With prop12
                .Name = "Details"
                .Type = GetType(CALNENIX.API.CustomerInfo.ICustomerDuplicateCustomerGroupDetails)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ListPropertyType
                .Caption = ""
                .Description = "This list property displays customer details."
                .IsValueType = FALSE
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerDuplicateCustomerGroupDetails)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                ' The pair maps the parent's DuplicateCustomerGroupId to the child's field of the
                ' same name and carries the ParentID propagation flag. Owns_LongFK then marks the
                ' children as owned through that key.
                .Relationship.Add(New RelationshipPair("DuplicateCustomerGroupId", "DuplicateCustomerGroupId", True, ValuePropogationFlags.ParentID))
                .Relationship.RelationshipType = RelationshipTypeEnum.Owns_LongFK
                .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
            End With
            schema.Add(prop12)	

		' The schema is registered only after every property has been added to it.
		Schemas.Add(schema)

	End Sub

	
	''' <summary>
	''' Asks the resolved item type for its own static PropertyDescriptors, using FlattenHierarchy
	''' so that a method inherited from a base class is also found. It is invoked with no target and
	''' no arguments because the method is static.
	''' </summary>
	Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
	
		Dim itemType As Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.CustomerInfo.ICustomerDuplicateCustomerGroup))
		Dim method As Reflection.MethodInfo = itemType.GetMethod("PropertyDescriptors", BindingFlags.Static Or BindingFlags.Public Or BindingFlags.FlattenHierarchy)
			
		' If the item type declares no such method, the plain TypeDescriptor property list is
		' returned unsorted and unfiltered.
		If method Is Nothing Then
			Return TypeDescriptor.GetProperties(itemType)
		End If

		Return DirectCast(method.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
				
	End Function

    End Class
 
End Namespace
