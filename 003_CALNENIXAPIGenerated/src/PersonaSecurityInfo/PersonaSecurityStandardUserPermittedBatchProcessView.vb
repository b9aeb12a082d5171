' Describes one read-only database view and its rows as a list class and an item class, both built
' on the Core business object base classes. The list's InitializeClass resolves the concrete list
' and item types from their interfaces, and InitializeSchema describes the view's columns and five
' related lists. Fill resets the shared Filter, adds the four key values and then runs the base
' Fill. Each item property reads or writes its value through Getter or Setter using the property
' name registered in the schema. PropertyDescriptors on both classes supply data-binding
' descriptors, and the list's version hands the work to the item type.
Imports tmsI = CALNENIX.API.Interfaces
Imports System.ComponentModel

Namespace PersonaSecurityInfo

#Region "Persona Security Standard User Permitted Batch Process View Collection"
    <Serializable(), BindableAttribute(True)> _
    <Description("A collection of Persona Security Standard User Permitted Batch Process View objects")> _
    <ListBindable(True)> _
    Public Class PersonaSecurityStandardUserPermittedBatchProcessViewList
        Inherits Core.BusinessObjectCollection
        Implements API.PersonaSecurityInfo.IPersonaSecurityStandardUserPermittedBatchProcessViewList


        Sub New()
            MyBase.New()
        End Sub

        Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' Gives the list a name and a parent object; InitializeClass replaces the name only when
        ''' it is empty, so a name passed here is kept.
        ''' </summary>
        Sub New(ByVal Name As String, ByVal ParentObject As Core.IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' Deserialization constructor used with the Serializable attribute above; it passes the
        ''' stored state straight to the base collection.
        ''' </summary>
        Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub


        ''' <summary>
        ''' Sets the default name, the namespace tag and the four type fields the base collection
        ''' works with. The concrete list and item types come from
        ''' [Global].App.GetAPITypeForInterface rather than being hard-coded, so what these fields
        ''' hold depends on that lookup.
        ''' </summary>
        Protected Overrides Sub InitializeClass()
            ' Only an empty name is replaced, and Length is read directly, so Name must not be
            ' Nothing when this runs.
            If Name.Length = 0 Then Name = "PersonaSecurityStandardUserPermittedBatchProcessViewList"
            CALNENIXNamespace = Enumerations.NamespaceEnum.PersonaSecurityInfo
            _ListInterface = GetType(API.PersonaSecurityInfo.IPersonaSecurityStandardUserPermittedBatchProcessViewList)
            ' _ListInterface must be set before this lookup and _ItemInterface before the next
            ' one; InitializeSchema also reads _ListInterface.FullName, so it relies on this
            ' method having run first.
            _ListType = [Global].App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(API.PersonaSecurityInfo.IPersonaSecurityStandardUserPermittedBatchProcessView)
            _ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)
        End Sub

        ''' <summary>
        ''' Shadows the base indexer to return the typed interface; an index outside 0 to Count - 1
        ''' returns Nothing instead of throwing. With three items, both Item(3) and Item(-1) give
        ''' Nothing.
        ''' </summary>
        Default Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As API.PersonaSecurityInfo.IPersonaSecurityStandardUserPermittedBatchProcessView
            Get
                If nIndex >= 0 And nIndex < Me.Items.Count Then
                    Return MyBase.Item(nIndex)
                Else
                    Return Nothing
                End If
            End Get
        End Property

        ''' <summary>
        ''' Loads the rows for one organization, unit, user and application. The four filter names
        ''' match the schema property names exactly, and the parameterless base Fill then runs the
        ''' query with these conditions.
        ''' </summary>
        Public Overridable Overloads Sub Fill(OrganizationId As String, OrganizationUnitId As String, UserId As String, Application As String)
            ' Reset runs before the Adds, so the query uses only the four values given in this
            ' call and no conditions left from an earlier Fill.
            Filter.Reset()
            Filter.Add("OrganizationId", OrganizationId)
            Filter.Add("OrganizationUnitId", OrganizationUnitId)
            Filter.Add("UserId", UserId)
            Filter.Add("Application", Application)
            Me.Fill()
        End Sub


        ''' <summary>
        ''' The returned index is worked out as Count - 1 after the base Add, which is the last
        ''' position. With four items before the call, the result is 4.
        ''' </summary>
        Public Shadows Function Add(ByVal Item As API.PersonaSecurityInfo.IPersonaSecurityStandardUserPermittedBatchProcessView) As Integer
            MyBase.Add(Item)
            Return Me.Count - 1
        End Function

        ''' <summary>
        ''' Typed wrapper that returns the base AddNew result as the item interface.
        ''' </summary>
        Public Shadows Function AddNew() As API.PersonaSecurityInfo.IPersonaSecurityStandardUserPermittedBatchProcessView
            Return MyBase.AddNew()
        End Function

        ''' <summary>
        ''' Creates an item through BaseCreateNew and sets IsNewObjectFlag on it before returning.
        ''' This method itself does not call Add, unlike Add and AddNew.
        ''' </summary>
        Public Shadows Function CreateNew() As API.PersonaSecurityInfo.IPersonaSecurityStandardUserPermittedBatchProcessView
            Dim newObject As Core.IBusinessObject = MyBase.BaseCreateNew()
            newObject.IsNewObjectFlag = True
            Return newObject
        End Function

        ''' <summary>
        ''' Typed wrapper over the base Remove, so callers pass the item interface.
        ''' </summary>
        Public Shadows Sub Remove(ByVal Item As API.PersonaSecurityInfo.IPersonaSecurityStandardUserPermittedBatchProcessView)
            MyBase.Remove(Item)
        End Sub

        ''' <summary>
        ''' Builds the single schema for this list. The table name and DatabaseObjectType point at a
        ''' database view, six string value properties map to its columns, and five list properties
        ''' describe related objects. KeyPosition 1 to 4 sets the composite key order
        ''' OrganizationId, OrganizationUnitId, UserId, Application, which are the same four values
        ''' that Fill filters on.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()
            Dim schema As Core.ISchema = New Core.Schema
            schema.Name = _ListInterface.FullName
            schema.ItemCaption = "Persona Security Standard User Permitted Batch Process View"
            schema.TableName = "PSM_STANDARD_USER_PERMITTED_BATCH_PROCESS_VW"
            schema.DatabaseObjectType = Core.DatabaseObjectTypeEnum.View

            With schema
                ' vp and lp are reused for every property, so each needs a New instance before its
                ' With block; otherwise the instance already added to the schema would be
                ' overwritten.
                Dim vp As Core.StringValuePropertyInfo
                Dim lp As Core.ListPropertyInfo

                vp = New Core.StringValuePropertyInfo
                With vp
                    .Name = "OrganizationId"
                    .ColumnName = "ORG_ID"
                    .Type = GetType(System.String)
                    .PropertyType = Enumerations.PropertyTypeEnum.DataValue
                    .Caption = "Organization Id"
                    .Description = "This value property displays the organization ID."
                    .IsValueType = True
                    .IsRequired = True
                    .KeyPosition = 1
                    ' Both organization columns default to STARTUP, are capped at 8 characters and
                    ' use the both_UPPERCASE rule; UserId and Application get no DefaultValue.
                    .DefaultValue = "STARTUP"
                    .MaxLength = 8
                    .Capitalization = Enumerations.CapitalizationRuleEnum.both_UPPERCASE
                    .AccessModifier = Enumerations.AccessModifiers.Internal
                    .TypeRef = "ORG"
                End With
                .Add(vp)

                vp = New Core.StringValuePropertyInfo
                With vp
                    .Name = "OrganizationUnitId"
                    .ColumnName = "ORG_UNIT_ID"
                    .Type = GetType(System.String)
                    .PropertyType = Enumerations.PropertyTypeEnum.DataValue
                    .Caption = "Organization Unit Id"
                    .Description = "This value property displays the organization Unit  ID."
                    .IsValueType = True
                    .IsRequired = True
                    .KeyPosition = 2
                    .DefaultValue = "STARTUP"
                    .MaxLength = 8
                    .Capitalization = Enumerations.CapitalizationRuleEnum.both_UPPERCASE
                    .AccessModifier = Enumerations.AccessModifiers.Internal
                    .TypeRef = "ORG"
                End With
                .Add(vp)

                vp = New Core.StringValuePropertyInfo
                With vp
                    .Name = "UserId"
                    .ColumnName = "USER_ID"
                    .Type = GetType(System.String)
                    .PropertyType = Enumerations.PropertyTypeEnum.DataValue
                    .Caption = "User Id"
                    .Description = "This value property displays the User ID."
                    .IsValueType = True
                    .IsRequired = True
                    ' UserId is the third key column and allows up to 20 characters; unlike the
                    ' organization ids it has no default.
                    .KeyPosition = 3
                    .MaxLength = 20
                    .Capitalization = Enumerations.CapitalizationRuleEnum.both_UPPERCASE
                    .AccessModifier = Enumerations.AccessModifiers.Internal
                    .TypeRef = "USER_ID"
                End With
                .Add(vp)

                vp = New Core.StringValuePropertyInfo
                With vp
                    .Name = "Application"
                    .ColumnName = "APPLICATION"
                    .Type = GetType(System.String)
                    .PropertyType = Enumerations.PropertyTypeEnum.DataValue
                    .Caption = "Application"
                    .Description = "This value property displays the Reporting Application."
                    .IsValueType = True
                    .IsRequired = True
                    ' Application is the last key column and allows up to 120 characters; unlike
                    ' the first three keys, no Capitalization rule is set on it.
                    .KeyPosition = 4
                    .MaxLength = 120
                    .AccessModifier = Enumerations.AccessModifiers.Internal
                    .TypeRef = "APPLICATION_CODE_MEDIUM"
                End With
                .Add(vp)

                ' PermissionCode and ApplicationTypeCode are neither required nor keys, and they
                ' are the only two properties the item class gives setters.
                vp = New Core.StringValuePropertyInfo
                With vp
                    .Name = "PermissionCode"
                    .ColumnName = "PERMISSION_CODE"
                    .Type = GetType(System.String)
                    .PropertyType = Enumerations.PropertyTypeEnum.DataValue
                    .Caption = "Permission Code"
                    .Description = "This value property displays the permission code."
                    .IsValueType = True
                    .MaxLength = 24
                    .AccessModifier = Enumerations.AccessModifiers.Internal
                    .TypeRef = "varchar"
                End With
                .Add(vp)

                vp = New Core.StringValuePropertyInfo
                With vp
                    .Name = "ApplicationTypeCode"
                    .ColumnName = "APPLICATION_TYPE_CODE"
                    .Type = GetType(System.String)
                    .PropertyType = Enumerations.PropertyTypeEnum.DataValue
                    .Caption = "Application Type"
                    .Description = "Application Type"
                    .IsValueType = True
                    .MaxLength = 24
                    .AccessModifier = Enumerations.AccessModifiers.Internal
                    .TypeRef = "varchar"
                End With
                .Add(vp)

                ' Each RelationshipPair links a property of this view to the target property with
                ' the same name. ReportingJobs are matched on organization, unit and application
                ' but not on UserId. ReportingJobs and ScheduleSetupList use MaxOccurs 0, while
                ' the three single-object relations below use MaxOccurs 1.
                lp = New Core.ListPropertyInfo
                With lp
                    .Name = "ReportingJobs"
                    .Type = GetType(API.ReportingInfo.IReportingJobs)
                    .PropertyType = Enumerations.PropertyTypeEnum.ListObject
                    .Caption = "Reporting Jobs"
                    .Description = "Collection of ReportingJobs"
                    .IsValueType = False
                    .Relationship.TargetCollectionInterface = GetType(API.ReportingInfo.IReportingJobs)
                    .Relationship.MinOccurs = 0
                    .Relationship.MaxOccurs = 0
                    .Relationship.Add(New Core.RelationshipPair("OrganizationId", "OrganizationId", True, Enumerations.ValuePropogationFlags.Always))
                    .Relationship.Add(New Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, Enumerations.ValuePropogationFlags.Always))
                    .Relationship.Add(New Core.RelationshipPair("Application", "Application", True, Enumerations.ValuePropogationFlags.Always))
                    .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.List
                    .AccessModifier = Enumerations.AccessModifiers.Internal
                End With
                .Add(lp)

                ' Matched on Application alone. Type is the single-object interface, while
                ' TargetCollectionInterface is the matching collection interface.
                lp = New Core.ListPropertyInfo
                With lp
                    .Name = "PSMApplication"
                    .Type = GetType(API.PersonaSecurityInfo.IPersonaSecurityApplication)
                    .PropertyType = Enumerations.PropertyTypeEnum.ListObject
                    .Caption = "Application"
                    .Description = "This list property will return related Application object"
                    .IsValueType = False
                    .Relationship.TargetCollectionInterface = GetType(API.PersonaSecurityInfo.IPersonaSecurityApplications)
                    .Relationship.MinOccurs = 0
                    .Relationship.MaxOccurs = 1
                    .Relationship.Add(New Core.RelationshipPair("Application", "Application", True, Enumerations.ValuePropogationFlags.Always))
                    .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.List
                    .AccessModifier = Enumerations.AccessModifiers.Internal
                End With
                .Add(lp)

                lp = New Core.ListPropertyInfo
                With lp
                    .Name = "OnlineReport"
                    .Type = GetType(API.PersonaSecurityInfo.IPersonaSecurityOnlineReport)
                    .PropertyType = Enumerations.PropertyTypeEnum.ListObject
                    .Caption = "Online Report"
                    .Description = "This list property will return related Online Report object"
                    .IsValueType = False
                    .Relationship.TargetCollectionInterface = GetType(API.PersonaSecurityInfo.IPersonaSecurityOnlineReports)
                    .Relationship.MinOccurs = 0
                    .Relationship.MaxOccurs = 1
                    ' The only relation whose two names differ: this view's Application value is
                    ' matched against the target's ReportId.
                    .Relationship.Add(New Core.RelationshipPair("Application", "ReportId", True, Enumerations.ValuePropogationFlags.Always))
                    .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.List
                    .AccessModifier = Enumerations.AccessModifiers.Internal
                End With
                .Add(lp)

                lp = New Core.ListPropertyInfo
                With lp
                    ' Uses the same Application-to-Application match as PSMApplication, but
                    ' against the reporting applications collection.
                    .Name = "ReportingApplication"
                    .Type = GetType(API.ReportingInfo.IReportingApplication)
                    .PropertyType = Enumerations.PropertyTypeEnum.ListObject
                    .Caption = "Reporting Application"
                    .Description = "This property will return related object of Reporting Application"
                    .IsValueType = False
                    .Relationship.TargetCollectionInterface = GetType(API.ReportingInfo.IReportingApplications)
                    .Relationship.MinOccurs = 0
                    .Relationship.MaxOccurs = 1
                    .Relationship.Add(New Core.RelationshipPair("Application", "Application", True, Enumerations.ValuePropogationFlags.Always))
                    .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.List
                    .AccessModifier = Enumerations.AccessModifiers.Internal
                End With
                .Add(lp)

                lp = New Core.ListPropertyInfo
                With lp
                    ' Matched on the same three properties as ReportingJobs, again without UserId.
                    .Name = "ScheduleSetupList"
                    .Type = GetType(API.ReportingInfo.IReportingScheduleSetupList)
                    .PropertyType = Enumerations.PropertyTypeEnum.ListObject
                    .Caption = "Schedule Setup List"
                    .Description = "Collection of ReportingScheduleSetupList"
                    .IsValueType = False
                    .Relationship.TargetCollectionInterface = GetType(API.ReportingInfo.IReportingScheduleSetupList)
                    .Relationship.MinOccurs = 0
                    .Relationship.MaxOccurs = 0
                    .Relationship.Add(New Core.RelationshipPair("OrganizationId", "OrganizationId", True, Enumerations.ValuePropogationFlags.Always))
                    .Relationship.Add(New Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, Enumerations.ValuePropogationFlags.Always))
                    .Relationship.Add(New Core.RelationshipPair("Application", "Application", True, Enumerations.ValuePropogationFlags.Always))
                    .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.List
                    .AccessModifier = Enumerations.AccessModifiers.Internal
                End With
                .Add(lp)
            End With
            ' The schema is added to Schemas only after every property has been added to it.
            Me.Schemas.Add(schema)
        End Sub

        ''' <summary>
        ''' Returns the binding descriptors of the item type, not the list. It resolves the concrete
        ''' item type and looks for a public static PropertyDescriptors method on it, including
        ''' inherited ones through FlattenHierarchy. If such a method exists it is called; if not,
        ''' it falls back to TypeDescriptor.GetProperties on that type.
        ''' </summary>
        Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            Dim MyType As System.Type
            Dim MyInfo As System.Reflection.MethodInfo

            MyType = [Global].App.GetAPITypeForInterface(GetType(API.PersonaSecurityInfo.IPersonaSecurityStandardUserPermittedBatchProcessView))

            MyInfo = MyType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)
            If MyInfo Is Nothing Then
                Return TypeDescriptor.GetProperties(MyType)
            Else
                ' Invoke with no target and no arguments fits a static, parameterless method; if
                ' the type had several public static PropertyDescriptors overloads, GetMethod by
                ' name alone would raise an ambiguous match error.
                Return CType(MyInfo.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
            End If
        End Function

    End Class
#End Region

#Region "Persona Security Standard User Permitted Batch Process View"
    ''' <summary>
    ''' One row of the view. Every property passes a name string to the base Getter or Setter, and
    ''' that string must match the Name given to the property in the list's InitializeSchema.
    ''' </summary>
    <Serializable(), Description("Persona Security Standard User Permitted Batch Process View")>
    Public Class PersonaSecurityStandardUserPermittedBatchProcessView
        Inherits Core.BusinessObject
        Implements API.PersonaSecurityInfo.IPersonaSecurityStandardUserPermittedBatchProcessView


        Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Attaches the item to a container without a data row; Nothing is passed as the row.
        ''' </summary>
        Sub New(ByVal Container As Core.IBusinessObjectCollection)
            MyBase.New(Container, Nothing)
        End Sub

        ''' <summary>
        ''' Attaches the item to a container together with an existing DataRow; reading values from
        ''' the row is left to Core.BusinessObject.
        ''' </summary>
        Sub New(ByVal Container As Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
            MyBase.New(Container, Row)
        End Sub

        ''' <summary>
        ''' Builds an item from a schema directly rather than from a container.
        ''' </summary>
        Sub New(ByVal Schema As Core.ISchema)
            MyBase.New(Schema)
        End Sub

        Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub


        ''' <summary>
        ''' Names the list class as this item's container. The list's InitializeClass resolves the
        ''' item type in turn, so the two classes point at each other.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType() As System.Type
            Get
                Return GetType(PersonaSecurityStandardUserPermittedBatchProcessViewList)
            End Get
        End Property

        ''' <summary>
        ''' The four key properties, key positions 1 to 4 in the schema, are read-only here: they
        ''' have getters and no setters.
        ''' </summary>
        Public Overridable ReadOnly Property OrganizationId As String Implements API.PersonaSecurityInfo.IPersonaSecurityStandardUserPermittedBatchProcessView.OrganizationId
            Get
                Return Getter("OrganizationId")
            End Get
        End Property

        Public Overridable ReadOnly Property OrganizationUnitId As String Implements API.PersonaSecurityInfo.IPersonaSecurityStandardUserPermittedBatchProcessView.OrganizationUnitId
            Get
                Return Getter("OrganizationUnitId")
            End Get
        End Property

        Public Overridable ReadOnly Property UserId As String Implements API.PersonaSecurityInfo.IPersonaSecurityStandardUserPermittedBatchProcessView.UserId
            Get
                Return Getter("UserId")
            End Get
        End Property

        Public Overridable ReadOnly Property Application As String Implements API.PersonaSecurityInfo.IPersonaSecurityStandardUserPermittedBatchProcessView.Application
            Get
                Return Getter("Application")
            End Get
        End Property

        ''' <summary>
        ''' Writes go through Setter under the same name the getter reads, so both must stay equal
        ''' to the schema property name.
        ''' </summary>
        Public Overridable Property PermissionCode As String Implements API.PersonaSecurityInfo.IPersonaSecurityStandardUserPermittedBatchProcessView.PermissionCode
            Get
                Return Getter("PermissionCode")
            End Get
            Set(ByVal Value As String)
                Setter("PermissionCode", Value)
            End Set
        End Property

        Public Overridable Property ApplicationTypeCode As String Implements API.PersonaSecurityInfo.IPersonaSecurityStandardUserPermittedBatchProcessView.ApplicationTypeCode
            Get
                Return Getter("ApplicationTypeCode")
            End Get
            Set(ByVal Value As String)
                Setter("ApplicationTypeCode", Value)
            End Set
        End Property

        ''' <summary>
        ''' Relation properties return whatever Getter yields for the list property of this name;
        ''' which rows belong to it is decided by the RelationshipPair entries in InitializeSchema.
        ''' </summary>
        Public Overridable ReadOnly Property ReportingJobs As API.ReportingInfo.IReportingJobs Implements API.PersonaSecurityInfo.IPersonaSecurityStandardUserPermittedBatchProcessView.ReportingJobs
            Get
                Return Getter("ReportingJobs")
            End Get
        End Property

        Public Overridable ReadOnly Property PSMApplication() As API.PersonaSecurityInfo.IPersonaSecurityApplication Implements API.PersonaSecurityInfo.IPersonaSecurityStandardUserPermittedBatchProcessView.PSMApplication
            Get
                Return Getter("PSMApplication")
            End Get
        End Property

        Public Overridable ReadOnly Property OnlineReport() As API.PersonaSecurityInfo.IPersonaSecurityOnlineReport Implements API.PersonaSecurityInfo.IPersonaSecurityStandardUserPermittedBatchProcessView.OnlineReport
            Get
                Return Getter("OnlineReport")
            End Get
        End Property

        Public Overridable ReadOnly Property ReportingApplication() As API.ReportingInfo.IReportingApplication Implements API.PersonaSecurityInfo.IPersonaSecurityStandardUserPermittedBatchProcessView.ReportingApplication
            Get
                Return Getter("ReportingApplication")
            End Get
        End Property

        Public Overridable ReadOnly Property ScheduleSetupList() As API.ReportingInfo.IReportingScheduleSetupList Implements API.PersonaSecurityInfo.IPersonaSecurityStandardUserPermittedBatchProcessView.ScheduleSetupList
            Get
                Return Getter("ScheduleSetupList")
            End Get
        End Property

        ''' <summary>
        ''' Gets the properties of the resolved item type from the type cache, passing
        ''' BindableAttribute(True) as the attribute filter. PropertyDescriptorCollection.Sort then
        ''' puts the six named value columns first, in array order, and places any other descriptors
        ''' after them using the collection's default sort.
        ''' </summary>
        Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            Dim MyStringArray As String() = New String() {"OrganizationId", "OrganizationUnitId", "UserId", "Application", "PermissionCode", "ApplicationTypeCode"}
            Dim MyAttribute() As System.Attribute = New System.Attribute() {New BindableAttribute(True)}
            Return [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(API.PersonaSecurityInfo.IPersonaSecurityStandardUserPermittedBatchProcessView)), MyAttribute).Sort(MyStringArray)
        End Function

    End Class
#End Region

End Namespace
