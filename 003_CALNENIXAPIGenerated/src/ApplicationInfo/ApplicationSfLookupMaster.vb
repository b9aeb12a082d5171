' Defines the lookup master business object and its collection, with the collection's schema
' mapping each property to a column of APP_SF_LOOKUP_MASTER. InitializeClass records the list and
' item interfaces and the API types App resolves for them. InitializeSchema reads _ListInterface,
' which only InitializeClass sets, so it depends on that having run first. The schema also
' declares a composite Details child list joined to the detail collection on
' ApplicationSfLookupMasterId. Fill with a key resets the shared Filter, adds that one criterion
' and runs the base Fill. Both classes expose a shared PropertyDescriptors, and the collection's
' version reaches the item type's version by reflection.
Imports CALNENIX
Imports System
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Reflection
Imports Microsoft.VisualBasic

Namespace ApplicationInfo

    <Serializable(), Description("A collection of Application Sf Lookup Master objects"), ListBindable(True), Bindable(True)>
    Public Class ApplicationSfLookupMasters
           Inherits Core.BusinessObjectCollection
           Implements CALNENIX.API.ApplicationInfo.IApplicationSfLookupMasters

        ''' <summary>
        ''' Constructors only forward to Core.BusinessObjectCollection; the overloads take nothing,
        ''' an OrgId and OrgUnitId pair, a name with a parent object, or serialization data.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New( OrgId As String,  OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        Public Sub New( Name as String,  ParentObject as Core.IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        Protected Overrides Sub InitializeClass()
               ' A name given to the constructor is kept; only an empty Name gets the default
               ' collection name.
               If Name.Length = 0 Then
                   Name = "ApplicationSfLookupMasters"
               End If
               Me.CALNENIXNamespace = Enumerations.NamespaceEnum.ApplicationInfo
               ' The two type fields come from App.GetAPITypeForInterface, so the concrete classes
               ' are resolved from the interfaces rather than named here.
               _ListInterface = GetType(CALNENIX.API.ApplicationInfo.IApplicationSfLookupMasters)
               _ListType = App.GetAPITypeForInterface(_ListInterface)
               _ItemInterface = GetType(CALNENIX.API.ApplicationInfo.IApplicationSfLookupMaster)
               _ItemType = App.GetAPITypeForInterface(_ItemInterface)
        End Sub


        Default Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.ApplicationInfo.IApplicationSfLookupMaster Implements CALNENIX.API.ApplicationInfo.IApplicationSfLookupMasters.Item
            Get
                ' Out-of-range indexes return Nothing instead of throwing: with three items,
                ' indexes 0 to 2 return a master, while -1 or 3 return Nothing.
                If nIndex >= 0 And nIndex < Items.Count Then
                    Return CType(MyBase.Item(nIndex), CALNENIX.API.ApplicationInfo.IApplicationSfLookupMaster)
                End If

                Return Nothing
            End Get
        End Property


        Public Overridable Overloads Sub Fill( ApplicationSfLookupMasterId as Long) Implements CALNENIX.API.ApplicationInfo.IApplicationSfLookupMasters.Fill
               ' Reset clears earlier criteria so the load uses this key alone. The key is sent as
               ' text, so 42 becomes "42", and the parameterless Fill inherited from the base then
               ' performs the load.
               Filter.Reset()
               Filter.Add("ApplicationSfLookupMasterId",  CStr(ApplicationSfLookupMasterId))
               Fill()
        End Sub

        Public Shadows Function Add(ByVal Item as CALNENIX.API.ApplicationInfo.IApplicationSfLookupMaster) as Integer Implements CALNENIX.API.ApplicationInfo.IApplicationSfLookupMasters.Add
            ' The returned index is Count - 1 read after the base Add: a collection of two items
            ' becomes three and the call returns 2.
            MyBase.Add(Item)
            Return Count - 1
        End Function

        Public Shadows Function [AddNew]() as CALNENIX.API.ApplicationInfo.IApplicationSfLookupMaster Implements CALNENIX.API.ApplicationInfo.IApplicationSfLookupMasters.AddNew
            ' AddNew only casts the base result to the master interface.
            Return CType(MyBase.[AddNew](), CALNENIX.API.ApplicationInfo.IApplicationSfLookupMaster)
        End Function

        Public Shadows Function CreateNew() as CALNENIX.API.ApplicationInfo.IApplicationSfLookupMaster Implements CALNENIX.API.ApplicationInfo.IApplicationSfLookupMasters.CreateNew
               ' Unlike AddNew, CreateNew takes its item from BaseCreateNew and sets
               ' IsNewObjectFlag to True before casting it.
               Dim Item as Core.IBusinessObject = MyBase.BaseCreateNew()
               Item.IsNewObjectFlag = True
               Return CType(Item, CALNENIX.API.ApplicationInfo.IApplicationSfLookupMaster)
        End Function

        Public Shadows Sub Remove(ByVal Item as CALNENIX.API.ApplicationInfo.IApplicationSfLookupMaster) Implements CALNENIX.API.ApplicationInfo.IApplicationSfLookupMasters.Remove
            MyBase.Remove(Item)
        End Sub

        Protected Overrides Sub InitializeSchema()
            ' Builds the collection's single Schema, one property-info object per column, and
            ' registers it with Schemas only after every property has been added.
            Dim Schema as Core.ISchema = new Core.Schema
            ' A Nothing _ListInterface at this point would raise NullReferenceException on
            ' FullName.
            Schema.Name = _ListInterface.FullName
            Schema.ItemCaption = "Application Sf Lookup Master"
            Schema.TableName = "APP_SF_LOOKUP_MASTER"
            ' CBool of the text False yields False, so the primary search group is turned off.
            Schema.UsePrimarySearchGroup = CBool("False")
            Schema.DatabaseObjectType = Core.DatabaseObjectTypeEnum.Table

            Dim pi as Core.PropertyInfo


            Dim li as Core.ListPropertyInfo

#Region "ApplicationSfLookupMasterId"

            pi = New Core.LongValuePropertyInfo
            ' The key property is auto-numbered, required, at key position 1 and limited to the
            ' range 0 through 999999999999. Detail rows carry the same value in their own
            ' ApplicationSfLookupMasterId through the Details relationship below.
            With CType(pi, Core.LongValuePropertyInfo)
               .Name = "ApplicationSfLookupMasterId"
               .ColumnName = "APP_SF_LOOKUP_MASTER_ID"
               .Type = GetType(Long)
               .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
               .Caption = "Application Sf Lookup Master Id"
               .Description = "Application Sf Lookup Master Id"
               .IsValueType = True
               .IsAutoNumbered = True
               .IsRequired = true
               .KeyPosition = 1
               .MinValue = 0
               .MaxValue = 999999999999
               .AccessModifier = Enumerations.AccessModifiers.ReadWrite
               .TypeRef = "NUMERIC_ID"
            End With
            Schema.Add(pi)
#End Region

#Region "LookupName"

            pi = New Core.StringValuePropertyInfo
            With CType(pi, Core.StringValuePropertyInfo)
               .Name = "LookupName"
               .ColumnName = "LOOKUP_NAME"
               .Type = GetType(String)
               .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
               .Caption = "Lookup Name"
               .Description = "Lookup Name"
               .IsValueType = True
               .IsRequired = true
               ' Apart from the auto-numbered key, LookupName is the only required property
               ' without a DefaultValue, so callers must supply it, up to 50 characters.
               .MaxLength = 50
               .AccessModifier = Enumerations.AccessModifiers.ReadWrite
               .TypeRef = "MEDIUM_DESCRIPTION"
            End With
            Schema.Add(pi)
#End Region

#Region "LookupDescription"

            pi = New Core.StringValuePropertyInfo
            With CType(pi, Core.StringValuePropertyInfo)
               .Name = "LookupDescription"
               .ColumnName = "LOOKUP_DESC"
               .Type = GetType(String)
               .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
               .Caption = "Lookup Description"
               .Description = "Lookup Description"
               .IsValueType = True
               .MaxLength = 255
               .AccessModifier = Enumerations.AccessModifiers.ReadWrite
               .TypeRef = "LONG_DESCRIPTION"
            End With
            Schema.Add(pi)
#End Region

#Region "ActiveFlag"

            pi = New Core.BooleanValuePropertyInfo
            With CType(pi, Core.BooleanValuePropertyInfo)
               .Name = "ActiveFlag"
               .ColumnName = "ACTIVE_FLAG"
               .Type = GetType(Boolean)
               .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
               .Caption = "Active"
               .Description = "Active"
               .IsValueType = True
               ' New masters start active because the default is True.
               .DefaultValue = True
               .AccessModifier = Enumerations.AccessModifiers.ReadWrite
               .TypeRef = "YES_NO"
            End With
            Schema.Add(pi)
#End Region

#Region "AddedBy"

            pi = New Core.StringValuePropertyInfo
            With CType(pi, Core.StringValuePropertyInfo)
               .Name = "AddedBy"
               .ColumnName = "ADDOPER"
               .Type = GetType(String)
               .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
               .Caption = "Added By"
               .Description = "Added By"
               .IsValueType = True
               .IsRequired = true
               ' The default is the literal text user_name, with Lowercase capitalization and a
               ' 20-character limit.
               .DefaultValue = "user_name"
               .MaxLength = 20
               .Capitalization = Enumerations.CapitalizationRuleEnum.Lowercase
               .AccessModifier = Enumerations.AccessModifiers.ReadWrite
               .TypeRef = "USER_ID"
            End With
            Schema.Add(pi)
#End Region

#Region "AddedOn"

            pi = New Core.DateValuePropertyInfo
            With CType(pi, Core.DateValuePropertyInfo)
               .Name = "AddedOn"
               .ColumnName = "ADDDATE"
               .Type = GetType(Date)
               .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
               .Caption = "Added On"
               .Description = "Added On"
               .IsValueType = True
               .IsRequired = true
               ' Date.Today.Date is evaluated once, when this schema is built, so the default is
               ' that day at midnight; a schema kept past midnight keeps offering the earlier day.
               .DefaultValue = Date.Today.Date
               .AccessModifier = Enumerations.AccessModifiers.ReadWrite
               .TypeRef = "datetime"
            End With
            Schema.Add(pi)
#End Region

#Region "ChangedBy"

            pi = New Core.StringValuePropertyInfo
            With CType(pi, Core.StringValuePropertyInfo)
               .Name = "ChangedBy"
               .ColumnName = "MODOPER"
               .Type = GetType(String)
               .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
               .Caption = "Changed By"
               .Description = "Changed By"
               .IsValueType = True
               .MaxLength = 20
               .Capitalization = Enumerations.CapitalizationRuleEnum.Lowercase
               .AccessModifier = Enumerations.AccessModifiers.ReadWrite
               .TypeRef = "USER_ID"
            End With
            Schema.Add(pi)
#End Region

#Region "ChangedOn"

            pi = New Core.DateValuePropertyInfo
            With CType(pi, Core.DateValuePropertyInfo)
               .Name = "ChangedOn"
               .ColumnName = "MODDATE"
               .Type = GetType(Date)
               .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
               .Caption = "Changed On"
               .Description = "Changed On"
               .IsValueType = True
               .AccessModifier = Enumerations.AccessModifiers.ReadWrite
               .TypeRef = "datetime"
            End With
            Schema.Add(pi)
#End Region

#Region "ConcurrencyId"

            pi = New Core.StringValuePropertyInfo
            With CType(pi, Core.StringValuePropertyInfo)
               .Name = "ConcurrencyId"
               .ColumnName = "CONCURRENCY_ID"
               .Type = GetType(String)
               .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
               .Caption = "Concurrency Id"
               .Description = "Concurrency Id"
               .IsValueType = True
               .IsRequired = true
               ' Although "0" looks numeric, the value is stored as text of at most 9 characters,
               ' and the item class exposes it read-only.
               .DefaultValue = "0"
               .MaxLength = 9
               .AccessModifier = Enumerations.AccessModifiers.ReadWrite
               .TypeRef = "CONCURRENCY_ID"
            End With
            Schema.Add(pi)
#End Region

#Region "Details"

            li = New Core.ListPropertyInfo
            ' Details is a child list rather than a column, so it sets no ColumnName. Its
            ' RelationshipPair matches the master's ApplicationSfLookupMasterId to the detail
            ' collection's property of the same name, flagged Immutable, and the relationship is
            ' Composite.
            With li
               .Name = "Details"
               .Type = GetType(CALNENIX.API.ApplicationInfo.IApplicationSfLookupDetails)
               .PropertyType = Enumerations.PropertyTypeEnum.ChildList
               .Caption = "Details"
               .Description = ""
               .IsValueType = False
               .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ApplicationInfo.IApplicationSfLookupDetails)
               .Relationship.MinOccurs = 0
               .Relationship.MaxOccurs = 0
               .Relationship.Add(new Core.RelationshipPair("ApplicationSfLookupMasterId","ApplicationSfLookupMasterId", true, Enumerations.ValuePropogationFlags.Immutable))
               .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Composite
               .AccessModifier = Enumerations.AccessModifiers.ReadWrite
            End With
            Schema.Add(li)
#End Region

            ' Registering is the final step, so the Schema is added only once it is fully
            ' populated.
            Schemas.Add(Schema)
        End Sub


        Public Overloads Shared Function PropertyDescriptors() As PropertyDescriptorCollection
            ' Looks up a public shared PropertyDescriptors on the API type mapped to the item
            ' interface, and FlattenHierarchy lets an inherited shared method match too. A method
            ' that is found is invoked with no target and no arguments; otherwise
            ' TypeDescriptor.GetProperties on that type is returned. When the mapped type is
            ' ApplicationSfLookupMaster, the result is its sorted list below.
            Dim typ as Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.ApplicationInfo.IApplicationSfLookupMaster))
            Dim method As MethodInfo = typ.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Public or System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.FlattenHierarchy)
            If method is Nothing then
                Return System.ComponentModel.TypeDescriptor.GetProperties(typ)
            End If
            Return CType(Method.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
        End Function

    End Class

    ''' <summary>
    ''' One master row; like the detail class it has no fields and reads each value by name through
    ''' the base Getter, turning a Nothing result into 0, Nothing, False or the minimum Date.
    ''' </summary>
    <Serializable(), Description("Application Sf Lookup Master")>
    Public Class ApplicationSfLookupMaster
           Inherits Core.BusinessObject
           Implements CALNENIX.API.ApplicationInfo.IApplicationSfLookupMaster

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(Container as Core.IBusinessObjectCollection)
            MyBase.New(Container, CType(Nothing, System.Data.DataRow))
        End Sub

        Public Sub New(Container as Core.IBusinessObjectCollection, Row as System.Data.DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(Schema as Core.ISchema)
            MyBase.New(Schema)
        End Sub

        Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Overrides ReadOnly Property ContainerType() As System.Type
            Get
                ' Pairs the item with ApplicationSfLookupMasters, the collection whose schema
                ' defines these property names.
                Return GetType(ApplicationSfLookupMasters)
            End Get
        End Property


#Region "Properties"

        Public Overridable Property ApplicationSfLookupMasterId() as Long Implements CALNENIX.API.ApplicationInfo.IApplicationSfLookupMaster.ApplicationSfLookupMasterId
               Get
                   Return CLng(Getter("ApplicationSfLookupMasterId"))
               End Get
               Set(Value As Long)
                   Setter("ApplicationSfLookupMasterId", Value)
               End Set
        End Property


        Public Overridable Property LookupName() as String Implements CALNENIX.API.ApplicationInfo.IApplicationSfLookupMaster.LookupName
               Get
                   Return CStr(Getter("LookupName"))
               End Get
               Set(Value As String)
                   Setter("LookupName", Value)
               End Set
        End Property


        Public Overridable Property LookupDescription() as String Implements CALNENIX.API.ApplicationInfo.IApplicationSfLookupMaster.LookupDescription
               Get
                   Return CStr(Getter("LookupDescription"))
               End Get
               Set(Value As String)
                   Setter("LookupDescription", Value)
               End Set
        End Property


        Public Overridable Property ActiveFlag() as Boolean Implements CALNENIX.API.ApplicationInfo.IApplicationSfLookupMaster.ActiveFlag
               Get
                   Return CBool(Getter("ActiveFlag"))
               End Get
               Set(Value As Boolean)
                   Setter("ActiveFlag", Value)
               End Set
        End Property


        ''' <summary>
        ''' AddedBy, AddedOn, ChangedBy, ChangedOn and ConcurrencyId have no setter here, even
        ''' though the schema marks them ReadWrite.
        ''' </summary>
        Public Overridable ReadOnly Property AddedBy() as String Implements CALNENIX.API.ApplicationInfo.IApplicationSfLookupMaster.AddedBy
               Get
                   Return CStr(Getter("AddedBy"))
               End Get
        End Property


        Public Overridable ReadOnly Property AddedOn() as Date Implements CALNENIX.API.ApplicationInfo.IApplicationSfLookupMaster.AddedOn
               Get
                   Return CDate(Getter("AddedOn"))
               End Get
        End Property


        Public Overridable ReadOnly Property ChangedBy() as String Implements CALNENIX.API.ApplicationInfo.IApplicationSfLookupMaster.ChangedBy
               Get
                   Return CStr(Getter("ChangedBy"))
               End Get
        End Property


        Public Overridable ReadOnly Property ChangedOn() as Date Implements CALNENIX.API.ApplicationInfo.IApplicationSfLookupMaster.ChangedOn
               Get
                   Return CDate(Getter("ChangedOn"))
               End Get
        End Property


        Public Overridable ReadOnly Property ConcurrencyId() as String Implements CALNENIX.API.ApplicationInfo.IApplicationSfLookupMaster.ConcurrencyId
               Get
                   Return CStr(Getter("ConcurrencyId"))
               End Get
        End Property


        Public Overridable ReadOnly Property Details() as CALNENIX.API.ApplicationInfo.IApplicationSfLookupDetails Implements CALNENIX.API.ApplicationInfo.IApplicationSfLookupMaster.Details
               Get
                   ' Returns the child list described by the schema's Details relationship, cast
                   ' to the detail collection interface; it has no setter.
                   Return CType(Getter("Details"), CALNENIX.API.ApplicationInfo.IApplicationSfLookupDetails)
               End Get
        End Property


#End Region

        Public Overloads Shared Function PropertyDescriptors() As PropertyDescriptorCollection
            ' Follows the same pattern as the detail class: it filters on Bindable(True), and Sort
            ' puts the nine listed names first. Details is not in sortOrder, so if it is returned
            ' it comes after them.
            Dim attrs(0) As System.Attribute
            Dim descriptors As PropertyDescriptorCollection
            Dim sortOrder(8) As String
            sortOrder(0) = "ApplicationSfLookupMasterId"
            sortOrder(1) = "LookupName"
            sortOrder(2) = "LookupDescription"
            sortOrder(3) = "ActiveFlag"
            sortOrder(4) = "AddedBy"
            sortOrder(5) = "AddedOn"
            sortOrder(6) = "ChangedBy"
            sortOrder(7) = "ChangedOn"
            sortOrder(8) = "ConcurrencyId"
            attrs(0) = New BindableAttribute(True)
            descriptors = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.ApplicationInfo.IApplicationSfLookupMaster)), attrs)
            Return descriptors.Sort(sortOrder)
        End Function

    End Class

End Namespace
