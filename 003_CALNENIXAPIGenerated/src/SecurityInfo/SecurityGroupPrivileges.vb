Option Explicit On
Option Strict On
Option Compare Binary

Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces

Namespace SecurityInfo

    ''' <summary>
    ''' A collection of SecurityGroupPrivilege objects.
    ''' </summary>
    ''' <reviewed>true</reviewed>
    ''' <generated>true</generated>
    <Serializable(), ListBindable(True), Bindable(True), Description("A collection of SecurityGroupPrivilege objects.")> Public Class SecurityGroupPrivileges
        Inherits BusinessObjectCollection
        Implements API.SecurityInfo.ISecurityGroupPrivileges

#Region " Constructors "

        ''' <summary>
        ''' Default constructor.
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Constructor for a collection within the given organization and organization unit.
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' Constructor for nested collection.
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' Constructor for serialization
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            ' This class keeps no state of its own, so deserialization passes the stored info and
            ' context straight to the base.
            MyBase.New(info, context)
        End Sub

#End Region

#Region " Public Methods "

        ''' <summary>
        ''' InitializeClass:
        ''' This initialization procedure will set the name and the types of the collection and its items.
        ''' </summary>
        ''' <remarks></remarks>
        Protected Overrides Sub InitializeClass()

            'the name is to be set only once
            If Name.Length = 0 Then
                ' A name already set, for example through the nested collection constructor, is
                ' kept. Only an empty name is replaced.
                Name = "SecurityGroupPrivileges"
            End If

            CALNENIXNamespace = Enumerations.NamespaceEnum.SecurityInfo 'Used to locate the assembly

            _ListInterface = GetType(API.SecurityInfo.ISecurityGroupPrivileges) 'Store the interface so that we can recover the actual object at a later date
            ' The concrete list type is looked up from the interface at run time, so it may be a
            ' type other than this class. The interface must be stored first because it is the
            ' lookup key.
            _ListType = [Global].App.GetAPITypeForInterface(_ListInterface) 'Get and store the actual type of this object so we can instantiate a real object in the future

            _ItemInterface = GetType(API.SecurityInfo.ISecurityGroupPrivilege) 'Store the interface so that we can recover the actual object at a later date
            ' The item type is found the same way, from the item interface stored on the line
            ' above.
            _ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface) 'Get and store the actual type of this object so we can instantiate a real object in the future

        End Sub

#End Region

#Region " Collection Management Routines "

        ''' <summary>
        ''' Default Item property for SecurityGroupPrivileges collection
        ''' </summary>
        ''' <value>nIndex is integer containing the index of the collection to be referenced</value>
        ''' <returns>Returns the SecurityGroupPrivilege object at the specified index.</returns>
        ''' <remarks></remarks>
        Public ReadOnly Property Item(ByVal nIndex As Integer) As API.SecurityInfo.ISecurityGroupPrivilege Implements API.SecurityInfo.ISecurityGroupPrivileges.Item
            Get
                ' Any index outside 0 to Count - 1 gives Nothing rather than an exception. For
                ' example, with 3 items both -1 and 3 return Nothing, so callers must check the
                ' result.
                If nIndex >= 0 And nIndex < Items.Count Then
                    ' A stored entry that does not implement ISecurityGroupPrivilege makes this
                    ' cast throw an InvalidCastException.
                    Return CType(MyBase.Item(nIndex), API.SecurityInfo.ISecurityGroupPrivilege)
                Else
                    Return Nothing
                End If
            End Get
        End Property

        ''' <summary>
        ''' Use Fill to refill the current collection with SecurityGroupPrivileges from the database.
        ''' </summary>
        ''' <param name="OrganizationId">OrganizationID - Used as Where Clause</param>
        ''' <param name="OrganizationUnitId">OrganizationUnitId - Used as Where Clause</param>
        ''' <param name="Operation">Operation - Used as Where Clause</param>
        ''' <param name="UserGroup">UserGroup - Used as Where Clause</param>
        ''' <param name="Application">Application - Used as Where Clause</param>
        ''' <param name="TabLevel1">TabLevel1 - Used as Where Clause</param>
        ''' <param name="TabLevel2">TabLevel2 - Used as Where Clause</param>
        ''' <param name="TabLevel3">TabLevel3 - Used as Where Clause</param>
        ''' <remarks></remarks>
        Public Overridable Overloads Sub Fill( _
            ByVal OrganizationId As String, _
            ByVal OrganizationUnitId As String, _
            ByVal Operation As String, _
            ByVal UserGroup As String, _
            ByVal Application As String, _
            ByVal TabLevel1 As String, _
            ByVal TabLevel2 As String, _
            ByVal TabLevel3 As String)

            ' The filters are cleared first so that each call's criteria replace those of an
            ' earlier Fill instead of adding to them.
            Filter.Reset() 'clear any previous filters

            'Apply the business rules
            Filter.Add("OrganizationId", OrganizationId) 'Add a filter to the current collection.
            ' Together with OrganizationId, these filters cover key positions 1 to 8 of the schema
            ' in the same order, so a call with all eight values selects rows by the whole key. If
            ' a key property is added to or removed from the schema, this overload and its filters
            ' need the same change.
            Filter.Add("OrganizationUnitId", OrganizationUnitId) 'Add a filter to the current collection.
            Filter.Add("Operation", Operation) 'Add a filter to the current collection.
            Filter.Add("UserGroup", UserGroup) 'Add a filter to the current collection.
            Filter.Add("Application", Application) 'Add a filter to the current collection.
            Filter.Add("TabLevel1", TabLevel1) 'Add a filter to the current collection.
            Filter.Add("TabLevel2", TabLevel2) 'Add a filter to the current collection.
            Filter.Add("TabLevel3", TabLevel3) 'Add a filter to the current collection.

            ' The parameterless Fill loads using the filters set above, so it must stay after the
            ' last Filter.Add.
            Fill() 'Pass the call to the parent class

        End Sub

        ''' <summary>
        ''' Public Function Add:
        ''' This method adds a SecurityGroupPrivilege object to the collection and
        ''' returns its index to the calling procedure.
        ''' </summary>
        ''' <returns>The index of the SecurityGroupPrivilege object that was added.</returns>
        ''' <remarks></remarks>
        Overloads Function Add(ByVal Item As API.SecurityInfo.ISecurityGroupPrivilege) As Integer Implements API.SecurityInfo.ISecurityGroupPrivileges.Add
            ' Option Strict requires this explicit cast. An item that does not implement
            ' IBusinessObject raises an InvalidCastException here, before anything is added.
            MyBase.Add(CType(Item, IBusinessObject))
            ' The returned index is the last position. For example, adding to a collection that
            ' held 3 items returns 3.
            Return Count - 1 'Return the index of the newly added object
        End Function

        ''' <summary>
        ''' AddNew adds a new SecurityGroupPrivilege object to the collection and returns it.
        ''' </summary>
        ''' <remarks></remarks>
        Function AddNew() As API.SecurityInfo.ISecurityGroupPrivilege Implements API.SecurityInfo.ISecurityGroupPrivileges.AddNew
            ' The base result is cast to the item interface, and an object that does not implement
            ' it throws an InvalidCastException.
            Return CType(MyBase.AddNew(), API.SecurityInfo.ISecurityGroupPrivilege)
        End Function

        ''' <summary>
        ''' Create a new object flagged as new
        ''' </summary>
        ''' <remarks></remarks>
        Public Function CreateNew() As API.SecurityInfo.ISecurityGroupPrivilege Implements API.SecurityInfo.ISecurityGroupPrivileges.CreateNew
            Dim NewObject As IBusinessObject = MyBase.BaseCreateNew 'Call the base create new object
            ' The flag is set before the object is returned, so the caller always receives an
            ' object already marked as new.
            NewObject.IsNewObjectFlag = True
            Return CType(NewObject, API.SecurityInfo.ISecurityGroupPrivilege)
        End Function

        ''' <summary>
        ''' Public Sub Remove:
        ''' This method removes a SecurityGroupPrivilege object if it can be found within the collection.
        ''' </summary>
        ''' <remarks></remarks>
        Overloads Sub Remove(ByVal Item As API.SecurityInfo.ISecurityGroupPrivilege) Implements API.SecurityInfo.ISecurityGroupPrivileges.Remove
            ' As in Add, an item that does not implement IBusinessObject throws an
            ' InvalidCastException before the base is asked to remove it.
            MyBase.Remove(CType(Item, IBusinessObject))
        End Sub

#End Region

#Region " Schema Methods "

        ''' <summary>
        ''' Builds the schema that maps each property to a column of SEC_GROUP_PRIVILEGE. The first
        ''' eight properties form the key, in KeyPosition order 1 to 8. The rest are the privilege
        ''' value, the audit columns, the concurrency ID and a context help ID.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()

            Dim oSchema As ISchema = New Schema()              'Create a schema object.
            ' InitializeSchema reads _ListInterface, which only InitializeClass assigns, so the
            ' class must be initialized before the schema is built or this line fails with a null
            ' reference. The schema is named after the interface's full name, not after this class
            ' or the table.
            oSchema.Name = _ListInterface.FullName             'Store the name of the interface that this object  will implement
            oSchema.ItemCaption = "Security Group Privilege"                         'Store the caption for the items in this collection (on the form display)
            oSchema.TableName = "SEC_GROUP_PRIVILEGE"                                 'Store the name of the database table associated with this object
            oSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table                'Specify that Save/Delete operations occur to a table

            Dim oPropertyInfoOrganizationId As StringValuePropertyInfo = New StringValuePropertyInfo() 'Create a PropertyInfo object
            With oPropertyInfoOrganizationId
                .Name = "OrganizationId"                                    'Specify the name of the property
                .ColumnName = "ORG_ID"                                      'Store the name of the column within the database table
                .Type = GetType(String)                                     'Store the type of the property (to be used for reflection)
                .PropertyType = Enumerations.PropertyTypeEnum.Normal        'Specify whether it is a Normal, Constant, ReadOnly, etc
                .Caption = "Organization"                                   'Specify the caption that will appear on the forms on auto-generated forms
                .Description = "This value property displays the organization ID." 'Specify the description for this schema item
                .IsValueType = True                                         'If this property contains a single value, then this flag is set (It is used for code-gen)
                .IsRequired = True                                          'If this field is required to save this object, then this flag will be checked
                ' Key positions run from 1 to 8 without gaps across the properties below, and the
                ' Fill overload filters on the same eight properties in this order.
                .KeyPosition = 1                                           'Specify that this property is a key in the table (the index controls the ordering)
                ' OrganizationId holds at most 8 characters. OrganizationUnitId has the same limit
                ' and the same ORG type reference.
                .MaxLength = 8                               'Specify the MaxLength of this field (which is used by the interface)
                .Capitalization = Enumerations.CapitalizationRuleEnum.Upper 'Specify the capitalization rule for copying and displaying values (and validation)
                .AccessModifier = Enumerations.AccessModifiers.Populate     'Specify the access modifier for this schema item content
                .TypeRef = "ORG"                          'Specify the data type (reference) for this item
            End With
            oSchema.Add(oPropertyInfoOrganizationId)          'Add the Property Info to the collection of properties

            Dim oPropertyInfoOrganizationUnitId As StringValuePropertyInfo = New StringValuePropertyInfo() 'Create a PropertyInfo object
            With oPropertyInfoOrganizationUnitId
                .Name = "OrganizationUnitId"                                'Specify the name of the property
                .ColumnName = "ORG_UNIT_ID"                                      'Store the name of the column within the database table
                .Type = GetType(String)                                     'Store the type of the property (to be used for reflection)
                .PropertyType = Enumerations.PropertyTypeEnum.Normal        'Specify whether it is a Normal, Constant, ReadOnly, etc
                .Caption = "Org Unit"                                   'Specify the caption that will appear on the forms on auto-generated forms
                .Description = "This value property displays the Org Unit ID." 'Specify the description for this schema item
                .IsValueType = True                                         'If this property contains a single value, then this flag is set (It is used for code-gen)
                .IsRequired = True                                          'If this field is required to save this object, then this flag will be checked
                .KeyPosition = 2                                           'Specify that this property is a key in the table (the index controls the ordering)
                .MaxLength = 8                               'Specify the MaxLength of this field (which is used by the interface)
                .Capitalization = Enumerations.CapitalizationRuleEnum.Upper 'Specify the capitalization rule for copying and displaying values (and validation)
                .AccessModifier = Enumerations.AccessModifiers.Populate     'Specify the access modifier for this schema item content
                .TypeRef = "ORG"                          'Specify the data type (reference) for this item
            End With
            oSchema.Add(oPropertyInfoOrganizationUnitId)          'Add the Property Info to the collection of properties

            Dim oPropertyInfoOperation As StringValuePropertyInfo = New StringValuePropertyInfo() 'Create a PropertyInfo object
            With oPropertyInfoOperation
                .Name = "Operation"                                         'Specify the name of the property
                .ColumnName = "OPERATION"                                      'Store the name of the column within the database table
                .Type = GetType(String)                                     'Store the type of the property (to be used for reflection)
                .PropertyType = Enumerations.PropertyTypeEnum.Normal        'Specify whether it is a Normal, Constant, ReadOnly, etc
                .Caption = "Operation"                                   'Specify the caption that will appear on the forms on auto-generated forms
                .Description = "This value property displays the operation." 'Specify the description for this schema item
                .IsValueType = True                                         'If this property contains a single value, then this flag is set (It is used for code-gen)
                .IsRequired = True                                          'If this field is required to save this object, then this flag will be checked
                .KeyPosition = 3                                           'Specify that this property is a key in the table (the index controls the ordering)
                ' Unlike the organization, unit, user group and application keys, no
                ' capitalization rule is set for Operation.
                .MaxLength = 12                               'Specify the MaxLength of this field (which is used by the interface)
                .AccessModifier = Enumerations.AccessModifiers.Populate     'Specify the access modifier for this schema item content
                .TypeRef = "varchar"                          'Specify the data type (reference) for this item
            End With
            oSchema.Add(oPropertyInfoOperation)          'Add the Property Info to the collection of properties

            Dim oPropertyInfoUserGroup As StringValuePropertyInfo = New StringValuePropertyInfo() 'Create a PropertyInfo object
            With oPropertyInfoUserGroup
                .Name = "UserGroup"                                         'Specify the name of the property
                .ColumnName = "USER_GROUP"                                      'Store the name of the column within the database table
                .Type = GetType(String)                                     'Store the type of the property (to be used for reflection)
                .PropertyType = Enumerations.PropertyTypeEnum.Normal        'Specify whether it is a Normal, Constant, ReadOnly, etc
                .Caption = "User Group"                                   'Specify the caption that will appear on the forms on auto-generated forms
                .Description = "This value property displays the user group." 'Specify the description for this schema item
                .IsValueType = True                                         'If this property contains a single value, then this flag is set (It is used for code-gen)
                .IsRequired = True                                          'If this field is required to save this object, then this flag will be checked
                .KeyPosition = 4                                           'Specify that this property is a key in the table (the index controls the ordering)
                .MaxLength = 30                               'Specify the MaxLength of this field (which is used by the interface)
                .Capitalization = Enumerations.CapitalizationRuleEnum.Upper 'Specify the capitalization rule for copying and displaying values (and validation)
                .AccessModifier = Enumerations.AccessModifiers.Populate     'Specify the access modifier for this schema item content
                .TypeRef = "GROUP_CODE"                          'Specify the data type (reference) for this item
            End With
            oSchema.Add(oPropertyInfoUserGroup)          'Add the Property Info to the collection of properties

            Dim oPropertyInfoApplication As StringValuePropertyInfo = New StringValuePropertyInfo() 'Create a PropertyInfo object
            With oPropertyInfoApplication
                .Name = "Application"                                       'Specify the name of the property
                .ColumnName = "APPLICATION"                                      'Store the name of the column within the database table
                .Type = GetType(String)                                     'Store the type of the property (to be used for reflection)
                .PropertyType = Enumerations.PropertyTypeEnum.Normal        'Specify whether it is a Normal, Constant, ReadOnly, etc
                .Caption = "Application"                                   'Specify the caption that will appear on the forms on auto-generated forms
                .Description = "This value property displays the application." 'Specify the description for this schema item
                .IsValueType = True                                         'If this property contains a single value, then this flag is set (It is used for code-gen)
                .IsRequired = True                                          'If this field is required to save this object, then this flag will be checked
                .KeyPosition = 5                                           'Specify that this property is a key in the table (the index controls the ordering)
                .MaxLength = 12                               'Specify the MaxLength of this field (which is used by the interface)
                .Capitalization = Enumerations.CapitalizationRuleEnum.Upper 'Specify the capitalization rule for copying and displaying values (and validation)
                .AccessModifier = Enumerations.AccessModifiers.Populate     'Specify the access modifier for this schema item content
                .TypeRef = "APPLICATION_CODE"                          'Specify the data type (reference) for this item
            End With
            oSchema.Add(oPropertyInfoApplication)          'Add the Property Info to the collection of properties

            Dim oPropertyInfoTabLevel1 As StringValuePropertyInfo = New StringValuePropertyInfo() 'Create a PropertyInfo object
            With oPropertyInfoTabLevel1
                .Name = "TabLevel1"                                         'Specify the name of the property
                .ColumnName = "TAB_LEVEL1"                                      'Store the name of the column within the database table
                .Type = GetType(String)                                     'Store the type of the property (to be used for reflection)
                .PropertyType = Enumerations.PropertyTypeEnum.Normal        'Specify whether it is a Normal, Constant, ReadOnly, etc
                .Caption = "Tab Level1"                                   'Specify the caption that will appear on the forms on auto-generated forms
                .Description = "This value property displays the first tab level." 'Specify the description for this schema item
                .IsValueType = True                                         'If this property contains a single value, then this flag is set (It is used for code-gen)
                ' The three tab levels are key columns but, unlike key positions 1 to 5, they are
                ' not marked required. They share the TAB_LEVEL type reference and a 30 character
                ' limit.
                .KeyPosition = 6                                           'Specify that this property is a key in the table (the index controls the ordering)
                .MaxLength = 30                               'Specify the MaxLength of this field (which is used by the interface)
                .AccessModifier = Enumerations.AccessModifiers.Populate     'Specify the access modifier for this schema item content
                .TypeRef = "TAB_LEVEL"                          'Specify the data type (reference) for this item
            End With
            oSchema.Add(oPropertyInfoTabLevel1)          'Add the Property Info to the collection of properties

            Dim oPropertyInfoTabLevel2 As StringValuePropertyInfo = New StringValuePropertyInfo() 'Create a PropertyInfo object
            With oPropertyInfoTabLevel2
                .Name = "TabLevel2"                                         'Specify the name of the property
                .ColumnName = "TAB_LEVEL2"                                      'Store the name of the column within the database table
                .Type = GetType(String)                                     'Store the type of the property (to be used for reflection)
                .PropertyType = Enumerations.PropertyTypeEnum.Normal        'Specify whether it is a Normal, Constant, ReadOnly, etc
                .Caption = "Tab Level2"                                   'Specify the caption that will appear on the forms on auto-generated forms
                .Description = "This value property displays the second tab level." 'Specify the description for this schema item
                .IsValueType = True                                         'If this property contains a single value, then this flag is set (It is used for code-gen)
                .KeyPosition = 7                                           'Specify that this property is a key in the table (the index controls the ordering)
                .MaxLength = 30                               'Specify the MaxLength of this field (which is used by the interface)
                .AccessModifier = Enumerations.AccessModifiers.Populate     'Specify the access modifier for this schema item content
                .TypeRef = "TAB_LEVEL"                          'Specify the data type (reference) for this item
            End With
            oSchema.Add(oPropertyInfoTabLevel2)          'Add the Property Info to the collection of properties

            Dim oPropertyInfoTabLevel3 As StringValuePropertyInfo = New StringValuePropertyInfo() 'Create a PropertyInfo object
            With oPropertyInfoTabLevel3
                .Name = "TabLevel3"                                         'Specify the name of the property
                .ColumnName = "TAB_LEVEL3"                                      'Store the name of the column within the database table
                .Type = GetType(String)                                     'Store the type of the property (to be used for reflection)
                .PropertyType = Enumerations.PropertyTypeEnum.Normal        'Specify whether it is a Normal, Constant, ReadOnly, etc
                .Caption = "Tab Level3"                                   'Specify the caption that will appear on the forms on auto-generated forms
                .Description = "This value property displays the third tab level." 'Specify the description for this schema item
                .IsValueType = True                                         'If this property contains a single value, then this flag is set (It is used for code-gen)
                .KeyPosition = 8                                           'Specify that this property is a key in the table (the index controls the ordering)
                .MaxLength = 30                               'Specify the MaxLength of this field (which is used by the interface)
                .AccessModifier = Enumerations.AccessModifiers.Populate     'Specify the access modifier for this schema item content
                .TypeRef = "TAB_LEVEL"                          'Specify the data type (reference) for this item
            End With
            oSchema.Add(oPropertyInfoTabLevel3)          'Add the Property Info to the collection of properties

            Dim oPropertyInfoOperationPrivilege As IntegerValuePropertyInfo = New IntegerValuePropertyInfo() 'Create a PropertyInfo object
            With oPropertyInfoOperationPrivilege
                .Name = "OperationPrivilege"                                'Specify the name of the property
                .ColumnName = "OPERATION_PRIVILEGE"                  'Store the name of the column within the database table
                .Type = GetType(Integer)                                    'Store the type of the property (to be used for reflection)
                .PropertyType = Enumerations.PropertyTypeEnum.Normal        'Specify whether it is a Normal, Constant, ReadOnly, etc
                .Caption = "Operation Privilege"         'Specify the caption that will appear on the forms on auto-generated forms
                .Description = "This value property displays the operation privileges." 'Specify the description for this schema item
                .IsValueType = True                                         'If this property contains a single value, then this flag is set (It is used for code-gen)
                ' The privilege is limited to a single signed digit, -9 through 9. For example, 9
                ' is accepted and 10 is outside the range. Unlike the string properties, it has a
                ' numeric range instead of a maximum length, and it is not marked required.
                .MinValue = -9                              'Store the Min value for this property
                .MaxValue = 9                   'Store the Max value for this property
                .AccessModifier = Enumerations.AccessModifiers.Populate     'Specify the access modifier for this schema item content
                .TypeRef = "numeric"                          'Specify the data type (reference) for this item
            End With
            oSchema.Add(oPropertyInfoOperationPrivilege)          'Add the Property Info to the collection of properties

            Dim oPropertyInfoAdded_By As StringValuePropertyInfo = New StringValuePropertyInfo() 'Create a PropertyInfo object
            With oPropertyInfoAdded_By
                .Name = "AddedBy"                                           'Specify the name of the property
                ' Column names differ from property names here: ADDOPER for AddedBy and MODOPER
                ' for ChangedBy. Code refers to the property name, as Fill's filters do, and the
                ' schema supplies the column.
                .ColumnName = "ADDOPER"                                      'Store the name of the column within the database table
                .Type = GetType(String)                               'Store the type of the property (to be used for reflection)
                .PropertyType = Enumerations.PropertyTypeEnum.Normal        'Specify whether it is a Normal, Constant, ReadOnly, etc
                .Caption = "Added by"                                  'Specify the caption that will appear on the forms on auto-generated forms
                .Description = "This value property displays the name of the person who created the record." 'Specify the description for this schema item
                .IsValueType = True                                       'If this property contains a single value, then this flag is set (It is used for code-gen)
                ' Among the audit columns only AddedBy is marked required. ChangedBy, AddedOn and
                ' ChangedOn are not.
                .IsRequired = True                                          'If this field is required to save this object, then this flag will be checked
                ' The limit is 20 characters, the same as ChangedBy, and both use the USER_ID type
                ' reference.
                .MaxLength = 20                              'Specify the MaxLength of this field (which is used by the interface)
                .Capitalization = Enumerations.CapitalizationRuleEnum.Upper 'Specify the capitalization rule for copying and displaying values (and validation)
                .AccessModifier = Enumerations.AccessModifiers.Populate     'Specify the access modifier for this schema item content
                .TypeRef = "USER_ID"                          'Specify the data type (reference) for this item
            End With
            oSchema.Add(oPropertyInfoAdded_By)          'Add the Property Info to the collection of properties

            Dim oPropertyInfoAdded_On As DateValuePropertyInfo = New DateValuePropertyInfo() 'Create a PropertyInfo object
            With oPropertyInfoAdded_On
                .Name = "AddedOn"                                           'Specify the name of the property
                .ColumnName = "ADDDATE"                                      'Store the name of the column within the database table
                .Type = GetType(Date)                                       'Store the type of the property (to be used for reflection)
                .PropertyType = Enumerations.PropertyTypeEnum.Normal        'Specify whether it is a Normal, Constant, ReadOnly, etc
                .Caption = "Added on"                                     'Specify the caption that will appear on the forms on auto-generated forms
                .Description = "This value property displays the date the record was created." 'Specify the description for this schema item
                .IsValueType = True                                         'If this property contains a single value, then this flag is set (It is used for code-gen)
                .AccessModifier = Enumerations.AccessModifiers.Populate     'Specify the access modifier for this schema item content
                .TypeRef = "datetime"                          'Specify the data type (reference) for this item
            End With
            oSchema.Add(oPropertyInfoAdded_On)          'Add the Property Info to the collection of properties

            Dim oPropertyInfoChanged_By As StringValuePropertyInfo = New StringValuePropertyInfo() 'Create a PropertyInfo object
            With oPropertyInfoChanged_By
                .Name = "ChangedBy"                                         'Specify the name of the property
                .ColumnName = "MODOPER"                                      'Store the name of the column within the database table
                .Type = GetType(String)                               'Store the type of the property (to be used for reflection)
                .PropertyType = Enumerations.PropertyTypeEnum.Normal        'Specify whether it is a Normal, Constant, ReadOnly, etc
                .Caption = "Modified by"                                  'Specify the caption that will appear on the forms on auto-generated forms
                .Description = "This value property displays the name of the person who last modified the record." 'Specify the description for this schema item
                .IsValueType = True                                       'If this property contains a single value, then this flag is set (It is used for code-gen)
                .MaxLength = 20                              'Specify the MaxLength of this field (which is used by the interface)
                .Capitalization = Enumerations.CapitalizationRuleEnum.Upper 'Specify the capitalization rule for copying and displaying values (and validation)
                .AccessModifier = Enumerations.AccessModifiers.Populate     'Specify the access modifier for this schema item content
                .TypeRef = "USER_ID"                          'Specify the data type (reference) for this item
            End With
            oSchema.Add(oPropertyInfoChanged_By)          'Add the Property Info to the collection of properties

            Dim oPropertyInfoChanged_On As DateValuePropertyInfo = New DateValuePropertyInfo() 'Create a PropertyInfo object
            With oPropertyInfoChanged_On
                .Name = "ChangedOn"                                         'Specify the name of the property
                .ColumnName = "MODDATE"                                      'Store the name of the column within the database table
                .Type = GetType(Date)                                       'Store the type of the property (to be used for reflection)
                .PropertyType = Enumerations.PropertyTypeEnum.Normal        'Specify whether it is a Normal, Constant, ReadOnly, etc
                .Caption = "Modified on"                                     'Specify the caption that will appear on the forms on auto-generated forms
                .Description = "This value property displays the date the record was last modified." 'Specify the description for this schema item
                .IsValueType = True                                         'If this property contains a single value, then this flag is set (It is used for code-gen)
                .AccessModifier = Enumerations.AccessModifiers.Populate     'Specify the access modifier for this schema item content
                .TypeRef = "datetime"                          'Specify the data type (reference) for this item
            End With
            oSchema.Add(oPropertyInfoChanged_On)          'Add the Property Info to the collection of properties

            Dim oPropertyInfoConcurrencyID As LongValuePropertyInfo = New LongValuePropertyInfo() 'Create a PropertyInfo object
            With oPropertyInfoConcurrencyID
                .Name = "ConcurrencyId"                                     'Specify the name of the property
                .ColumnName = "CONCURRENCY_ID"                  'Store the name of the column within the database table
                .Type = GetType(Long)                               'Store the type of the property (to be used for reflection)
                .PropertyType = Enumerations.PropertyTypeEnum.Normal        'Specify whether it is a Normal, Constant, ReadOnly, etc
                .Caption = "Concurrency ID"         'Specify the caption that will appear on the forms on auto-generated forms
                .Description = "This value property displays the concurrency ID." 'Specify the description for this schema item
                .IsValueType = True                                         'If this property contains a single value, then this flag is set (It is used for code-gen)
                .MinValue = CType(0, Long)                              'Store the Min value for this property
                ' The valid range is 0 to 999,999,999,999 (twelve nines). That is far below
                ' Long.MaxValue, which is 9,223,372,036,854,775,807.
                .MaxValue = Long.Parse("999999999999")                    'Store the Max value for this property (To set concurrencyId to unlimited you should use Long.MaxValue)
                .AccessModifier = Enumerations.AccessModifiers.Populate     'Specify the access modifier for this schema item content
                .TypeRef = "CONCURRENCY_ID"                          'Specify the data type (reference) for this item
            End With
            oSchema.Add(oPropertyInfoConcurrencyID)          'Add the Property Info to the collection of properties

            ' ContextHelpId is neither a key nor required, and it holds up to 30 characters.
            Dim oPropertyInfoContextHelpId As StringValuePropertyInfo = New StringValuePropertyInfo() 'Create a PropertyInfo object
            With oPropertyInfoContextHelpId
                .Name = "ContextHelpId"                                     'Specify the name of the property
                .ColumnName = "CONTEXT_HELP_ID"                  'Store the name of the column within the database table
                .Type = GetType(String)                               'Store the type of the property (to be used for reflection)
                .PropertyType = Enumerations.PropertyTypeEnum.Normal        'Specify whether it is a Normal, Constant, ReadOnly, etc
                .Caption = "Context Help ID"         'Specify the caption that will appear on the forms on auto-generated forms
                .Description = "This value property displays the context help ID." 'Specify the description for this schema item
                .IsValueType = True                                         'If this property contains a single value, then this flag is set (It is used for code-gen)
                .MaxLength = 30                              'Specify the MaxLength of this field (which is used by the interface)
                .AccessModifier = Enumerations.AccessModifiers.Populate     'Specify the access modifier for this schema item content
                .TypeRef = "CONTEXT_HELP_ID"                          'Specify the data type (reference) for this item
            End With
            oSchema.Add(oPropertyInfoContextHelpId)          'Add the Property Info to the collection of properties

            Schemas.Add(oSchema) 'Add the schema for this collection to the Schemas property

        End Sub

#End Region

#Region " Shared Helper methods "
        ''' <summary>
        ''' Returns the PropertyDescriptorCollection by using reflection
        ''' </summary>
        ''' <returns>The PropertyDescriptorCollection for the member's type.</returns>
        ''' <remarks></remarks>
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            ' The item type comes from the same interface lookup as _ItemType, so this shared
            ' method works without an instance of the collection.
            Dim oType As Type = [Global].App.GetAPITypeForInterface(GetType(API.SecurityInfo.ISecurityGroupPrivilege))
            ' FlattenHierarchy means a public shared PropertyDescriptors declared on a base class
            ' of the item type is found too. The method is invoked with no arguments, so it must
            ' take no parameters. More than one public shared method of that name makes GetMethod
            ' throw an AmbiguousMatchException.
            Dim oMethodInfo As System.Reflection.MethodInfo = oType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
            ' If the item type has no such method, the descriptors come from standard
            ' TypeDescriptor reflection over the item type.
            If oMethodInfo Is Nothing Then
                Return System.ComponentModel.TypeDescriptor.GetProperties(oType)
            Else
                ' The target is Nothing because the method is shared. Its result must be a
                ' PropertyDescriptorCollection, or this cast throws an InvalidCastException.
                Return CType(oMethodInfo.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
            End If
        End Function

#End Region

    End Class

End Namespace
