' Defines a bindable collection of role-based security groups and the group record itself, both
' built on the core business-object base classes. The collection's InitializeClass gives the list
' a default name and resolves the concrete list and item types from their interfaces through
' Global.App. InitializeSchema then maps each group property to a column of the RBS_GROUP table
' and declares a Members list joined to the group by GroupId. InitializeSchema reads
' _ListInterface, so it relies on InitializeClass having run first. Each group reads and writes
' values by name through the base Getter and Setter, so those strings must match the schema's
' property names.
Namespace RoleBasedSecurityInfo
''' <summary>
''' CALNENIX.API.Generated.RoleBasedSecurityInfo.RoleBasedSecurityGroups
''' </summary>

<System.Serializable()>
<System.ComponentModel.Bindable(True)>
<System.ComponentModel.ListBindable(True)>
<System.ComponentModel.Description("A collection of Role Based Security Group objects")>
Public Class RoleBasedSecurityGroups
    Inherits CALNENIX.API.Core.BusinessObjectCollection
    Implements CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityGroups

#Region " Declarations "


#End Region


#Region " Constructors "

    ''' <summary>
    ''' Parameterless constructor; all setup is left to the base collection.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Hands both identifiers to the base collection unchanged; this class does nothing else with
    ''' them.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Passes a name and parent object to the base. If the resulting Name is non-empty,
    ''' InitializeClass keeps it rather than substituting the default.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub

    ' Serialization Constructor
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        ' Needed to rebuild a serialized collection; the base class restores the state from info
        ' and context.
        MyBase.New(info, context)
    End Sub


#End Region

#Region " Initialization "

    ''' <summary>
    ''' The default name is applied only when Name is empty, so a name supplied through a
    ''' constructor survives initialization.
    ''' </summary>
    Protected Overrides Sub InitializeClass()

        '' Class Information
        If (Me.Name.Length = 0) Then
            Me.Name = "RoleBasedSecurityGroups"
        End If
        CALNENIXNamespace = 31   'CALNENIX Namespace
        _ListInterface = GetType(CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityGroups)
        ' Concrete types are looked up at run time from the interfaces, so whatever type
        ' Global.App maps to each interface is the one the base collection creates and holds.
        _ListType = Global.App.GetAPITypeForInterface(_ListInterface)
        _ItemInterface = GetType(CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityGroup)
        _ItemType = Global.App.GetAPITypeForInterface(_ItemInterface)
    End Sub

#End Region

#Region " List Object Model "

    ''' <summary>
    ''' An out-of-range index returns Nothing instead of throwing. For example, with three items,
    ''' indexes 0 to 2 return items, while -1 or 3 return Nothing.
    ''' </summary>
    Public ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityGroup Implements CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityGroups.Item

        Get
            If nIndex >= 0 And nIndex < Me.Items.Count Then
                Return MyBase.Item(nIndex)
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Resets the filter before adding the GroupId condition, so conditions left from an earlier
    ''' Fill cannot narrow this load. The base parameterless Fill then does the actual loading.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal GroupId As String)
        Me.Filter.Reset()
        Me.Filter.Add("GroupId", GroupId)
        Me.Fill()
    End Sub

    ''' <summary>
    ''' The index reported is Count - 1 taken after the base Add, which is the last position. With
    ''' two items beforehand, the result is 2.
    ''' </summary>
    Public Overloads Function Add(ByVal Item As CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityGroup) As Integer Implements CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityGroups.Add
        Call MyBase.Add(Item)
        Add = Count - 1
    End Function

    ''' <summary>
    ''' The base creates the item, and its result is returned through the group interface.
    ''' </summary>
    Public Function AddNew() As CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityGroup Implements CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityGroups.AddNew
        Return MyBase.AddNew()
    End Function

    ''' <summary>
    ''' Builds the item through BaseCreateNew rather than AddNew. The returned IBusinessObject is
    ''' handed back as the group interface, so the base must produce a type that implements it.
    ''' </summary>
    Public Function CreateNew() As CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityGroup Implements CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityGroups.CreateNew
        Dim NewItem As CALNENIX.API.Core.IBusinessObject = MyBase.BaseCreateNew()
        ' Indicate that this is a new object that does not yet exist on the server
        NewItem.IsNewObjectFlag = True
        Return NewItem
    End Function

    ''' <summary>
    ''' Removal is left entirely to the base collection.
    ''' </summary>
    Public Overloads Sub Remove(ByVal Item As CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityGroup) Implements CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityGroups.Remove
        Call MyBase.Remove(Item)
    End Sub

#End Region

#Region " Schema "

    ''' <summary>
    ''' Describes how the group maps to storage: one property info per property, each added in
    ''' order, then the finished schema is registered with Schemas.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
        Dim Schema As CALNENIX.API.Core.ISchema = New CALNENIX.API.Core.Schema

        Schema.Name = _ListInterface.FullName
        Schema.ItemCaption = "Role Based Security Group"
        ' Every value property below is mapped to a column of this table through its ColumnName.
        Schema.TableName = "RBS_GROUP"
        Schema.DatabaseObjectType = 0 'Making 'Table' the Default


            '' Build the property collection 

            
            '' <property name="GroupId" surrogate="false">

            Dim GroupIdPI = New CALNENIX.API.Core.StringValuePropertyInfo() With _
			{
				.Name = "GroupId", _
				.ColumnName = "GROUP_ID", _
				.Type = GetType(System.String), _
				.PropertyType = 0, _
				.Caption = "Group Id", _
				.Description = "This value property displays the group ID.", _
				.IsValueType = True, _
				.IsRequired = True, _
				.KeyPosition = 1, _
				.MaxLength = 4, _
				.AccessModifier = 1, _
				.TypeRef = "int" _
			}
            
            ' GroupId is held as a String although its TypeRef is int. KeyPosition 1 makes it the
            ' first key column, and it is the only property here with a key position. MaxLength
            ' caps it at 4 characters.
            Schema.Add(GroupIdPI)

             
            '' </property>

            
            '' <property name="GroupName" surrogate="false">

            Dim GroupNamePI = New CALNENIX.API.Core.StringValuePropertyInfo() With _
			{
				.Name = "GroupName", _
				.ColumnName = "GROUP_NAME", _
				.Type = GetType(System.String), _
				.PropertyType = 0, _
				.Caption = "Group Name", _
				.Description = "This value property displays the group name.", _
				.IsValueType = True, _
				.IsRequired = True, _
				.MaxLength = 8000, _
				.AccessModifier = 1, _
				.TypeRef = "varchar" _
			}
            
            ' GroupName is required and limited to 8000 characters, as are the other varchar
            ' properties.
            Schema.Add(GroupNamePI)

             
            '' </property>

            
            '' <property name="GroupDescription" surrogate="false">

            Dim GroupDescriptionPI = New CALNENIX.API.Core.StringValuePropertyInfo() With _
			{
				.Name = "GroupDescription", _
				.ColumnName = "GROUP_DESCRIPTION", _
				.Type = GetType(System.String), _
				.PropertyType = 0, _
				.Caption = "Group Description", _
				.Description = "This value property displays the group's description.", _
				.IsValueType = True, _
				.IsRequired = True, _
				.MaxLength = 8000, _
				.AccessModifier = 1, _
				.TypeRef = "varchar" _
			}
            
            Schema.Add(GroupDescriptionPI)

             
            '' </property>

            
            '' <property name="ActiveFlag" surrogate="false">

            Dim ActiveFlagPI = New CALNENIX.API.Core.StringValuePropertyInfo() With _
			{
				.Name = "ActiveFlag", _
				.ColumnName = "ACTIVE_FLAG", _
				.Type = GetType(System.String), _
				.PropertyType = 0, _
				.Caption = "Active Flag", _
				.Description = "This value property displays whether the group is active.", _
				.IsValueType = True, _
				.IsRequired = True, _
				.DefaultValue = "Y", _
				.MaxLength = 8000, _
				.AccessModifier = 1, _
				.TypeRef = "varchar" _
			}
            
            ' ActiveFlag is required but starts as "Y", so a new group counts as active unless
            ' changed.
            Schema.Add(ActiveFlagPI)

             
            '' </property>

            
            '' <property name="AddedBy" surrogate="false">

            Dim AddedByPI = New CALNENIX.API.Core.StringValuePropertyInfo() With _
			{
				.Name = "AddedBy", _
				.ColumnName = "ADDOPER", _
				.Type = GetType(System.String), _
				.PropertyType = 0, _
				.Caption = "Added By", _
				.Description = "This value property displays the name of the person who created the record.", _
				.IsValueType = True, _
				.IsRequired = True, _
				.MaxLength = 8000, _
				.AccessModifier = 1, _
				.TypeRef = "varchar" _
			}
            
            ' AddedBy maps to ADDOPER and is required, yet the group class exposes it read-only,
            ' so callers cannot set it through the property.
            Schema.Add(AddedByPI)

             
            '' </property>

            
            '' <property name="AddedOn" surrogate="false">

            Dim AddedOnPI = New CALNENIX.API.Core.DateValuePropertyInfo() With _
			{
				.Name = "AddedOn", _
				.ColumnName = "ADDDATE", _
				.Type = GetType(System.DateTime), _
				.PropertyType = 0, _
				.Caption = "Added On", _
				.Description = "This value property displays the date the record was created.", _
				.IsValueType = True, _
				.IsRequired = True, _
				.DefaultValue = Global.App.ServerDateTime.Date, _
				.AccessModifier = 1, _
				.TypeRef = "datetime" _
			}
            
            ' The AddedOn default is the server date with the time dropped. It is taken when
            ' InitializeSchema runs, not when each record is created.
            Schema.Add(AddedOnPI)

             
            '' </property>

            
            '' <property name="ChangedBy" surrogate="false">

            Dim ChangedByPI = New CALNENIX.API.Core.StringValuePropertyInfo() With _
			{
				.Name = "ChangedBy", _
				.ColumnName = "MODOPER", _
				.Type = GetType(System.String), _
				.PropertyType = 0, _
				.Caption = "Changed By", _
				.Description = "This value property displays the name of the person who last modified the record.", _
				.IsValueType = True, _
				.MaxLength = 8000, _
				.AccessModifier = 1, _
				.TypeRef = "varchar" _
			}
            
            ' ChangedBy and ChangedOn are the only audit properties without IsRequired, so they
            ' may stay empty on records that were never modified.
            Schema.Add(ChangedByPI)

             
            '' </property>

            
            '' <property name="ChangedOn" surrogate="false">

            Dim ChangedOnPI = New CALNENIX.API.Core.DateValuePropertyInfo() With _
			{
				.Name = "ChangedOn", _
				.ColumnName = "MODDATE", _
				.Type = GetType(System.DateTime), _
				.PropertyType = 0, _
				.Caption = "Changed On", _
				.Description = "This value property displays the date the record was last modified.", _
				.IsValueType = True, _
				.AccessModifier = 1, _
				.TypeRef = "datetime" _
			}
            
            Schema.Add(ChangedOnPI)

             
            '' </property>

            
            '' <property name="ConcurrencyId" surrogate="false">

            Dim ConcurrencyIdPI = New CALNENIX.API.Core.DecimalValuePropertyInfo() With _
			{
				.Name = "ConcurrencyId", _
				.ColumnName = "CONCURRENCY_ID", _
				.Type = GetType(System.Decimal), _
				.PropertyType = 0, _
				.Caption = "Concurrency Id", _
				.Description = "This value property displays the concurrency ID.", _
				.IsValueType = True, _
				.IsRequired = True, _
				.DefaultValue = 0, _
				.MinValue = -999999999999999999D, _
				.MaxValue = 999999999999999999D, _
				.AccessModifier = 1, _
				.TypeRef = "numeric" _
			}
            
            ' ConcurrencyId is required, defaults to 0 and is limited to eighteen nines either
            ' side of zero. The group exposes it read-only.
            Schema.Add(ConcurrencyIdPI)

             
            '' </property>

            
            '' <property name="Members" surrogate="false">

            Dim MembersPI = New CALNENIX.API.Core.ListPropertyInfo() With _
			{
				.Name = "Members", _
				.Type = GetType(CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityGroupMembers), _
				.PropertyType = 3, _
				.Caption = "", _
				.Description = "This list property displays the different members.", _
				.IsValueType = False _
			}
            ' Members has no ColumnName. It is a list property whose contents come through the
            ' relationship set up here rather than from a column of RBS_GROUP.
            With MembersPI
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityGroupMembers)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0

                ' Pairs the member's GroupId with the group's GroupId. The propagation flag marks
                ' the value as coming from the parent's primary key, so members take their GroupId
                ' from the owning group.
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("GroupId", "GroupId", True, CALNENIX.Enumerations.ValuePropogationFlags.ParentPropertyPrimaryKey))

                ' Marks the members as aggregated under the group rather than as independent
                ' objects.
                .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.IsAggregatedOfRelationship

                .AccessModifier = 1
            End With
            ' Members is the last property added; the complete schema is then registered in
            ' Schemas.
            Schema.Add(MembersPI)

             
            '' </property>


        Schemas.Add(Schema)

    End Sub


#End Region

#Region " PropertyDescriptors (Test Harness) "

    ''' <summary>
    ''' Looks for a public static PropertyDescriptors on the item type, including inherited ones via
    ''' FlattenHierarchy, and uses it if present.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        'This section is used when testing the class in isolation.

        Dim builderType As Type = Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityGroup))
        Dim mi As System.Reflection.MethodInfo = builderType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)

        ' Without such a method, the descriptors come straight from TypeDescriptor for the item
        ' type.
        If mi Is Nothing Then
            Return System.ComponentModel.TypeDescriptor.GetProperties(builderType)
        Else
            ' A Nothing target suits a shared method; the Object result is converted to the
            ' declared return type.
            Return mi.Invoke(Nothing, Nothing)
        End If

    End Function

#End Region

End Class
''' <summary>
''' CALNENIX.API.Generated.RoleBasedSecurityInfo.RoleBasedSecurityGroup
''' </summary>

<Serializable()>
<System.ComponentModel.Description("Role Based Security Group")>
Public Class RoleBasedSecurityGroup
    Inherits CALNENIX.API.Core.BusinessObject
    Implements CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityGroup

#Region " Declarations "


#End Region

#Region " Parent Property " 


#End Region

#Region " " 


#End Region


#Region " Constructors "

    ''' <summary>
    ''' Parameterless constructor; all setup is left to the base business object.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
        ' Passes Nothing for the row, so the object starts without a backing DataRow.
        MyBase.New(Container, Nothing)
    End Sub

    ''' <summary>
    ''' Wraps an existing DataRow, used when a group is built from loaded data.
    ''' </summary>
    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As DataRow)
        MyBase.New(Container, Row)
    End Sub

    ''' <summary>
    ''' Builds the object from a schema alone, without a container.
    ''' </summary>
    Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema) 
	    MyBase.New(Schema)

    End Sub

    ' Serialization Constructor
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        ' Needed to rebuild a serialized group; the base class restores its state.
        MyBase.New(info, context)
    End Sub


#End Region

#Region " Initialization "


#End Region

#Region " ContainerType Property "

    ''' <summary>
    ''' Tells the base class which collection type holds groups, tying this record to
    ''' RoleBasedSecurityGroups.
    ''' </summary>
    Overrides ReadOnly Property ContainerType() As System.Type
        Get
            Return GetType(CALNENIX.API.Generated.RoleBasedSecurityInfo.RoleBasedSecurityGroups)
        End Get
    End Property

#End Region

#Region " Properties "

    #Region " GroupId "

    ''' <summary>
    ''' Values are stored and fetched by name through the base Getter and Setter. The string must
    ''' match the schema's Name exactly, or it will not line up with the GROUP_ID mapping.
    ''' </summary>
    Public Overridable Property GroupId As String Implements CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityGroup.GroupId
        '
        ' Access methods for the GroupId property
        '
        Get
            Return Getter("GroupId")
        End Get
        Set(Value As String)
            Setter("GroupId", Value)
        End Set
    End Property


    #End Region  'GroupId
    #Region " GroupName "

    Public Overridable Property GroupName As String Implements CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityGroup.GroupName
        '
        ' Access methods for the GroupName property
        '
        Get
            Return Getter("GroupName")
        End Get
        Set(Value As String)
            Setter("GroupName", Value)
        End Set
    End Property


    #End Region  'GroupName
    #Region " GroupDescription "

    Public Overridable Property GroupDescription As String Implements CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityGroup.GroupDescription
        '
        ' Access methods for the GroupDescription property
        '
        Get
            Return Getter("GroupDescription")
        End Get
        Set(Value As String)
            Setter("GroupDescription", Value)
        End Set
    End Property


    #End Region  'GroupDescription
    #Region " ActiveFlag "

    Public Overridable Property ActiveFlag As String Implements CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityGroup.ActiveFlag
        '
        ' Access methods for the ActiveFlag property
        '
        Get
            Return Getter("ActiveFlag")
        End Get
        Set(Value As String)
            Setter("ActiveFlag", Value)
        End Set
    End Property


    #End Region  'ActiveFlag
    #Region " AddedBy "

    ''' <summary>
    ''' The audit and concurrency properties have no Set. Their values come only through the base
    ''' object, for example from a loaded row or a schema default.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy As String Implements CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityGroup.AddedBy
        '
        ' Access methods for the AddedBy property
        '
        Get
            Return Getter("AddedBy")
        End Get
    End Property


    #End Region  'AddedBy
    #Region " AddedOn "

    ''' <summary>
    ''' Getter returns the stored value, and it is converted to Date on return.
    ''' </summary>
    Public Overridable ReadOnly Property AddedOn As Date Implements CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityGroup.AddedOn
        '
        ' Access methods for the AddedOn property
        '
        Get
            Return Getter("AddedOn")
        End Get
    End Property


    #End Region  'AddedOn
    #Region " ChangedBy "

    Public Overridable ReadOnly Property ChangedBy As String Implements CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityGroup.ChangedBy
        '
        ' Access methods for the ChangedBy property
        '
        Get
            Return Getter("ChangedBy")
        End Get
    End Property


    #End Region  'ChangedBy
    #Region " ChangedOn "

    Public Overridable ReadOnly Property ChangedOn As Date Implements CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityGroup.ChangedOn
        '
        ' Access methods for the ChangedOn property
        '
        Get
            Return Getter("ChangedOn")
        End Get
    End Property


    #End Region  'ChangedOn
    #Region " ConcurrencyId "

    Public Overridable ReadOnly Property ConcurrencyId As Decimal Implements CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityGroup.ConcurrencyId
        '
        ' Access methods for the ConcurrencyId property
        '
        Get
            Return Getter("ConcurrencyId")
        End Get
    End Property


    #End Region  'ConcurrencyId
	#Region " Members "
	''' <summary>
	''' Read-only; the member collection is obtained by name from the base object, following the
	''' Members relationship defined in the collection's schema.
	''' </summary>
	Public Overridable ReadOnly Property Members As CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityGroupMembers Implements CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityGroup.Members
		Get
			Return Getter("Members")		
		End Get
	End Property
	#End Region 

#End Region


#Region " PropertyDescriptors (Test Harness) "

    ''' <summary>
    ''' Gets the item type's properties marked Bindable(True) through TypeCache, ordered by the
    ''' listed names. Members is not in the sort list.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        'This section is used when testing the class in isolation.
        Return Global.App.TypeCache.GetProperties( _
            Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityGroup)), _
            {New System.ComponentModel.BindableAttribute(True)}) _
            .Sort(New String() _
                    {"GroupId", "GroupName", "GroupDescription", _
                     "ActiveFlag", "AddedBy", "AddedOn", _
                     "ChangedBy", "ChangedOn", "ConcurrencyId"})

    End Function

#End Region

End Class

End Namespace
