' Holds a typed list of review-process email records for abstract call submission types, and
' describes how those records map to database columns. It builds on BusinessObjectCollection.
' InitializeClass names the collection and resolves the concrete list and item types from their
' interfaces. InitializeSchema builds one table schema from _ListInterface, so it needs
' InitializeClass to have run first. The typed members Item, Add, AddNew, CreateNew and Remove
' wrap base calls and cast to the item interface. Fill(id) narrows the base filter to one key
' before the parameterless Fill runs, and the shared PropertyDescriptors reads properties from the
' resolved item type.
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces

Namespace AbstractInfo
    ''' <summary>
    ''' A collection of Abstract Call Submission Type Review Process Email objects
    ''' </summary>
    ''' 
    <Serializable()> _
    <System.ComponentModel.Description("A collection of Abstract Call Submission Type Review Process Email objects")> _
    <System.ComponentModel.ListBindable(True)> _
    <System.ComponentModel.Bindable(True)> _
    Public Class AbstractCallSubmissionTypeReviewProcessEmails
        Inherits BusinessObjectCollection
        Implements API.AbstractInfo.IAbstractCallSubmissionTypeReviewProcessEmails

#Region "Constructor(s)"

        ''' <summary>
        ''' Constructs a new instance of the collection
        ''' </summary>
        Public Sub New()
            ' Takes the base defaults with no organization or parent, so the collection's scope is
            ' whatever the base sets up.
            MyBase.New()
        End Sub
        ''' <summary>
        ''' Constructs a new instance of the collection
        ''' </summary>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            ' Passes the organization and organization unit through unchanged; the schema below
            ' stores each as an uppercase id of at most 8 characters.
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' Constructs a child collection 
        ''' </summary>
        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            ' Builds a child collection under the given name and parent object; InitializeClass
            ' below keeps a non-empty Name rather than replacing it.
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' The constructor used during deserialization of the object
        ''' </summary>
        Public Sub New(ByVal info As Runtime.Serialization.SerializationInfo, _
                       ByVal context As Runtime.Serialization.StreamingContext)
            ' Hands the serialized state straight to the base, which the Serializable attribute on
            ' the class relies on when the collection is read back from a stream.
            MyBase.New(info, context)
        End Sub

#End Region

#Region "InitializeClass"


        ''' <summary>
        ''' Initializes default behavior for the class.
        ''' </summary>
        ''' <remarks>Can be overridden in derived classes.</remarks>
        Protected Overrides Sub InitializeClass()
            ' Only an empty Name is replaced with the class default, so a name set earlier, for
            ' example through the child constructor, survives.
            If Name.Length = 0 Then
                Name = "AbstractCallSubmissionTypeReviewProcessEmails"
            End If

            ' Tags the collection with the AbstractInfo area of the application's namespace
            ' enumeration.
            CALNENIXNamespace = Global.CALNENIX.Enumerations.NamespaceEnum.AbstractInfo

            ' InitializeSchema reads FullName from this field for the schema name, so this
            ' assignment must come before the schema is built.
            _ListInterface = GetType(Global.CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewProcessEmails)
            ' The concrete list type is looked up from the interface at run time rather than named
            ' directly; PropertyDescriptors uses the same lookup for the item type.
            _ListType = [Global].App.GetAPITypeForInterface(_ListInterface)
            ' The item interface and type set here are the ones the typed accessors below cast to.
            _ItemInterface = GetType(Global.CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewProcessEmail)
            _ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)

        End Sub

#End Region

#Region "Methods"

#Region "Item(ByVal nIndex As Integer) As API.AbstractInfo.IAbstractCallSubmissionTypeReviewProcessEmail"
        ''' <summary>
        ''' The indexed accessor for the collection
        ''' </summary>
        ''' <param name="nIndex">The (zero based) index of the object to get</param>
        ''' <returns>The IAbstractCallSubmissionTypeReviewProcessEmail object at the specified index.</returns>
        Default Public ReadOnly Property Item(ByVal nIndex As Integer) As API.AbstractInfo.IAbstractCallSubmissionTypeReviewProcessEmail _
            Implements API.AbstractInfo.IAbstractCallSubmissionTypeReviewProcessEmails.Item
            Get
                ' Out-of-range indices return Nothing instead of throwing: with 3 items, indices 0
                ' to 2 return items while -1 or 3 return Nothing. The non-short-circuit And is
                ' harmless here because both comparisons are plain integer tests.
                If nIndex >= 0 And nIndex < Items.Count Then
                    ' The cast succeeds only if the stored object implements the item interface;
                    ' otherwise CType raises an InvalidCastException.
                    Return CType(MyBase.Item(nIndex),  _
                                 API.AbstractInfo.IAbstractCallSubmissionTypeReviewProcessEmail)
                Else
                    Return Nothing
                End If
            End Get
        End Property
#End Region
#Region "Fill(ByVal AbstractCallSubmissionTypeReviewProcessEmailId As long)"
        ''' <summary>
        ''' Fills the collection with AbstractCallSubmissionTypeReviewProcessEmails that meet the filter criteria
        ''' </summary>
        ''' <remarks>This method should call Filter.Reset then Filter.Add(...) for each filter.
        ''' <para>
        ''' For example:<code>
        '''         Filter.Reset()
        '''         Filter.Add("AbstractId", AbstractId)
        '''         Filter.Add("FirstName", FirstName)
        '''         Fill()
        ''' </code></para></remarks>
        Public Overridable Overloads Sub Fill(ByVal AbstractCallSubmissionTypeReviewProcessEmailId As long)
            ' Reset comes first so that criteria from an earlier fill are not combined with the
            ' new key. The id is sent as text, so 42 becomes "42".
            Filter.Reset()
            Filter.Add("AbstractCallSubmissionTypeReviewProcessEmailId", CStr(AbstractCallSubmissionTypeReviewProcessEmailId))
            ' The parameterless base Fill then loads using only the single key criterion built
            ' just above.
            Fill()
        End Sub

#End Region
#Region "Add(ByVal Item As API.AbstractInfo.IAbstractCallSubmissionTypeReviewProcessEmail) As int"
        ''' <summary>
        ''' Adds a preexisting AbstractCallSubmissionTypeReviewProcessEmail object to the collection
        ''' </summary>
        ''' <param name="Item">The AbstractCallSubmissionTypeReviewProcessEmail object to add.</param>
        ''' <returns>The index of the added object</returns>
        Public Function Add(ByVal Item As API.AbstractInfo.IAbstractCallSubmissionTypeReviewProcessEmail) _
            As Integer _
            Implements API.AbstractInfo.IAbstractCallSubmissionTypeReviewProcessEmails.Add
            ' The object is handed to the base as an interface reference; no check is made here
            ' for nulls or duplicates.
            MyBase.Add(Item)
            ' Reports Count - 1 as the new item's index, so a collection of 4 grows to 5 and
            ' returns 4. This matches the item's position when the base Add appends at the end.
            return Count - 1
        End Function
#End Region

#Region "AddNew() As API.AbstractInfo.IAbstractCallSubmissionTypeReviewProcessEmail"
        ''' <summary>
        ''' Adds a new AbstractCallSubmissionTypeReviewProcessEmail object to the collection.
        ''' </summary>
        ''' <returns>An IAbstractCallSubmissionTypeReviewProcessEmail interface reference to the newly created object.</returns>
        Public Overloads Function AddNew() _
            As  API.AbstractInfo.IAbstractCallSubmissionTypeReviewProcessEmail _
            Implements API.AbstractInfo.IAbstractCallSubmissionTypeReviewProcessEmails.AddNew
            ' The base creates and adds the object; DirectCast then requires that it implement the
            ' item interface, or an InvalidCastException is raised after it was already added.
            Return DirectCast(MyBase.AddNew(), API.AbstractInfo.IAbstractCallSubmissionTypeReviewProcessEmail)
        End Function
#End Region

#Region "CreateNew() As API.AbstractInfo.IAbstractCallSubmissionTypeReviewProcessEmail"
        ''' <summary>
        ''' Creates a new AbstractCallSubmissionTypeReviewProcessEmail object which is not added
        ''' automatically to the collection.
        ''' </summary>
        ''' <returns>An IAbstractCallSubmissionTypeReviewProcessEmail interface reference to the newly created object.</returns>
        ''' <remarks>Use this method if you want to create the object but allow the client to
        ''' decide if and when to add it to the collection.</remarks>
        Public Shadows Function CreateNew() _
            As API.AbstractInfo.IAbstractCallSubmissionTypeReviewProcessEmail _
            Implements API.AbstractInfo.IAbstractCallSubmissionTypeReviewProcessEmails.CreateNew
            ' BaseCreateNew builds the object without placing it in the collection, so the caller
            ' must pass it to Add to include it.
            Dim NewObject As IBusinessObject = BaseCreateNew()
            ' The flag is set here on the returned object; AddNew above leaves its object exactly
            ' as the base returns it.
            NewObject.IsNewObjectFlag = True
            Return DirectCast(NewObject, API.AbstractInfo.IAbstractCallSubmissionTypeReviewProcessEmail)

        End Function
#End Region

#Region "Remove(ByVal Item As API.AbstractInfo.IAbstractCallSubmissionTypeReviewProcessEmail)"
        ''' <summary>
        ''' Marks a AbstractCallSubmissionTypeReviewProcessEmail object as deleted in the collection.  
        ''' </summary>
        ''' <param name="Item">The object to remove from the collection.</param>
        ''' <remarks>The object is marked for deletion.  If the collection is subsequently
        ''' saved, this object will be deleted from the database.</remarks>
        Public Overloads Sub Remove(ByVal Item As API.AbstractInfo.IAbstractCallSubmissionTypeReviewProcessEmail) _
            Implements API.AbstractInfo.IAbstractCallSubmissionTypeReviewProcessEmails.Remove
            ' Delegates to the base removal; the typed parameter only limits callers to the item
            ' interface.
            MyBase.Remove(Item)
        End Sub
#End Region
#End Region

#Region "Schema"
        ''' <summary>
        ''' Initializes the schema table associated with this class.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()

            ' Prop is reused for every column property and SProp for each parent link; each one is
            ' added to Schema before the variable is reassigned.
            Dim Schema As ISchema
            Dim Prop As PropertyInfo
            Dim SProp As ListPropertyInfo

            Schema = New Core.Schema()
            ' Uses the list interface's full name, so this throws if InitializeClass has not set
            ' _ListInterface.
            Schema.Name = _ListInterface.FullName
            Schema.ItemCaption = "Abstract Call Submission Type Review Process Email"
            ' Each ColumnName below names a column of this table, and each Name is the property
            ' that maps to it.
            Schema.TableName = "ABS_CALL_SUBMISSION_TYPE_REVIEW_PROCESS_EMAIL"

            Schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

            ' The primary key: it is the only property with a KeyPosition and the only one marked
            ' auto-numbered. Its number is generated up front, it cannot change on update, and it
            ' lies in 0 to 999999999999, a range of twelve decimal digits.
            Prop = New LongValuePropertyInfo()

            With DirectCast(Prop, LongValuePropertyInfo)
                .Name = "AbstractCallSubmissionTypeReviewProcessEmailId"
                .ColumnName = "ABS_CALL_SUBMISSION_TYPE_REVIEW_PROCESS_EMAIL_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Abstract Call Submission Type Review Process Email Id"
                .Description = "Abstract Call Submission Type Review Process Email Id"
                .IsValueType = True
                .IsAutoNumbered = True
                .IsNumberGeneratedUpfront = True
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                .KeyPosition = 1
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "NUMERIC_ID"
            End With

            Schema.Add(Prop)
            Prop = New LongValuePropertyInfo()

            With DirectCast(Prop, LongValuePropertyInfo)
                ' The link to the owning review process is required yet read-only on both insert
                ' and update. It is the first key pair of the
                ' AbstractCallSubmissionTypeReviewProcessInfo association added near the end.
                .Name = "AbstractCallSubmissionTypeReviewProcessId"
                .ColumnName = "ABS_CALL_SUBMISSION_TYPE_REVIEW_PROCESS_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Abstract Call Submission Type Review Process Id"
                .Description = "Abstract Call Submission Type Review Process Id"
                .IsValueType = True
                .IsRequired = True
                .IsReadOnly.OnInsert = True
                .IsReadOnly.OnUpdate = True
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "NUMERIC_ID"
            End With

            Schema.Add(Prop)
            Prop = New LongValuePropertyInfo()

            With DirectCast(Prop, LongValuePropertyInfo)
                ' Not required, which matches MinOccurs = 0 on the
                ' AbstractReviewProcessEmailBaseInfo association that joins on this id.
                .Name = "AbstractReviewProcessEmailBaseId"
                .ColumnName = "ABS_REVIEW_PROCESS_EMAIL_BASE_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Abstract Review Process Email Base Id"
                .Description = "Abstract Review Process Email Base Id"
                .IsValueType = True
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "NUMERIC_ID"
            End With

            Schema.Add(Prop)

            Prop = New StringValuePropertyInfo()
            With DirectCast(Prop, StringValuePropertyInfo)
                ' Organization and unit ids are required, uppercased, at most 8 characters, and
                ' fixed on insert and update. Both parent associations also join on them, so a
                ' parent must share them.
                .Name = "OrganizationId"
                .ColumnName = "ORG_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Organization Id"
                .Description = "Organization Id"
                .IsValueType = True
                .IsRequired = True
                .IsReadOnly.OnInsert = True
                .IsReadOnly.OnUpdate = True
                .MaxLength = 8
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "ORG"
            End With
            Schema.Add(Prop)

            Prop = New StringValuePropertyInfo()
            With DirectCast(Prop, StringValuePropertyInfo)
                .Name = "OrganizationUnitId"
                .ColumnName = "ORG_UNIT_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Organization Unit Id"
                .Description = "Organization Unit Id"
                .IsValueType = True
                .IsRequired = True
                .IsReadOnly.OnInsert = True
                .IsReadOnly.OnUpdate = True
                .MaxLength = 8
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "ORG"
            End With
            Schema.Add(Prop)

            Prop = New LongValuePropertyInfo()

            With DirectCast(Prop, LongValuePropertyInfo)
                ' Required and read-only on insert and update, with the same 0 to 999999999999
                ' range as the other numeric ids.
                .Name = "NotificationserviceNotificationId"
                .ColumnName = "NTS_NOTIFICATION_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Notificationservice Notification Id"
                .Description = "Notificationservice Notification Id"
                .IsValueType = True
                .IsRequired = True
                .IsReadOnly.OnInsert = True
                .IsReadOnly.OnUpdate = True
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "NUMERIC_ID"
            End With

            Schema.Add(Prop)

            Prop = New StringValuePropertyInfo()
            With DirectCast(Prop, StringValuePropertyInfo)
                ' The email body is optional and limited to 4000 characters.
                .Name = "NotificationEmailBody"
                .ColumnName = "NOTIFICATION_EMAIL_BODY"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Notification Email Body"
                .Description = "Notification Email Body"
                .IsValueType = True
                .MaxLength = 4000
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            Schema.Add(Prop)

            Prop = New StringValuePropertyInfo()
            With DirectCast(Prop, StringValuePropertyInfo)
                ' Optional free text of at most 255 characters.
                .Name = "Comments"
                .ColumnName = "COMMENTS"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Comments"
                .Description = "Comments"
                .IsValueType = True
                .MaxLength = 255
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "COMMENTS_MEDIUM"
            End With
            Schema.Add(Prop)

            Prop = New DateValuePropertyInfo()
            With DirectCast(Prop, DateValuePropertyInfo)
                ' The creation stamp and operator are required, while the change stamp and
                ' operator below are optional. Operator names are uppercased and limited to 20
                ' characters.
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(DateTime)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Added On"
                .Description = "Added On"
                .IsValueType = True
                .IsRequired = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"
            End With

            Schema.Add(Prop)

            Prop = New StringValuePropertyInfo()
            With DirectCast(Prop, StringValuePropertyInfo)
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Added By"
                .Description = "Added By"
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "USER_ID"
            End With
            Schema.Add(Prop)

            Prop = New DateValuePropertyInfo()
            With DirectCast(Prop, DateValuePropertyInfo)
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(DateTime)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Changed On"
                .Description = "Changed On"
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"
            End With

            Schema.Add(Prop)

            Prop = New StringValuePropertyInfo()
            With DirectCast(Prop, StringValuePropertyInfo)
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Changed By"
                .Description = "Changed By"
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "USER_ID"
            End With
            Schema.Add(Prop)

            Prop = New LongValuePropertyInfo()

            With DirectCast(Prop, LongValuePropertyInfo)
                ' Required, with a default of 0 so a new object starts with a valid value inside
                ' the 0 to 999999999999 range.
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Concurrency Id"
                .Description = "Concurrency Id"
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = 0
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "CONCURRENCY_ID"
            End With

            Schema.Add(Prop)

            Prop = New CodePropertyInfo()

            With DirectCast(Prop, CodePropertyInfo)
                ' Code properties are typed as AppCode and identified by a Type and a Subsystem
                ' parameter; here the type is STAFF_OR_REVIEWER in subsystem ABS. This is the only
                ' one of the three code properties marked required.
                .Name = "StaffOrReviewerCode"
                .ColumnName = "STAFF_OR_REVIEWER_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeProperty
                .Type = GetType(Core.AppCode)
                .Caption = "Staff Or Reviewer Code"
                .Description = "Staff Or Reviewer Code"
                .IsRequired = True
                .AccessModifier = AccessModifiers.Public
                .Parameters.Add(New CodeParameter("Type", "STAFF_OR_REVIEWER"))
                .Parameters.Add(New CodeParameter("Subsystem", "ABS"))
            End With

            Schema.Add(Prop)

            Prop = New CodePropertyInfo()

            With DirectCast(Prop, CodePropertyInfo)
                ' Optional reviewer role code, identified by type REVIEWER_ROLE in subsystem ABS.
                .Name = "ReviewerRoleCode"
                .ColumnName = "REVIEWER_ROLE_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeProperty
                .Type = GetType(Core.AppCode)
                .Caption = "Reviewer Role Code"
                .Description = "Reviewer Role Code"
                .AccessModifier = AccessModifiers.Public
                .Parameters.Add(New CodeParameter("Type", "REVIEWER_ROLE"))
                .Parameters.Add(New CodeParameter("Subsystem", "ABS"))
            End With

            Schema.Add(Prop)

            Prop = New CodePropertyInfo()

            With DirectCast(Prop, CodePropertyInfo)
                ' Optional staff role code in subsystem ABS. Its parameters are added in the
                ' opposite order from the two above, with the same name-value pairs.
                .Name = "StaffRoleCode"
                .ColumnName = "STAFF_ROLE_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeProperty
                .Type = GetType(Core.AppCode)
                .Caption = "Staff Role Code"
                .Description = "Staff Role Code"
                .AccessModifier = AccessModifiers.Public
                .Parameters.Add(New CodeParameter("Subsystem", "ABS"))
                .Parameters.Add(New CodeParameter("Type", "STAFF_ROLE"))
            End With

            Schema.Add(Prop)

            SProp = New ListPropertyInfo()

            With DirectCast(SProp, ListPropertyInfo)
                ' A parent association with zero or one target in the
                ' IAbstractReviewProcessEmailBases collection. Each RelationshipPair joins a
                ' property here to the same-named property on the target, so the id, organization
                ' and unit must all match.
                .Name = "AbstractReviewProcessEmailBaseInfo"
                .Type = GetType(Global.CALNENIX.API.AbstractInfo.IAbstractReviewProcessEmailBase)
                .PropertyType = PropertyTypeEnum.ParentObjectProperty
                .Caption = ""
                .Description = ""
                .IsValueType = False
                .Relationship.TargetCollectionInterface = _
                    GetType(Global.CALNENIX.API.AbstractInfo.IAbstractReviewProcessEmailBases)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New RelationshipPair("AbstractReviewProcessEmailBaseId", "AbstractReviewProcessEmailBaseId", True))
                .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True))
                .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True))
                .Relationship.RelationshipType = RelationshipTypeEnum.Association
                .AccessModifier = AccessModifiers.Public
            End With


            Schema.Add(SProp)

            SProp = New ListPropertyInfo()

            With DirectCast(SProp, ListPropertyInfo)
                ' A second zero-or-one parent association, to the review process list, joined on
                ' the process id plus the same organization and unit pair.
                .Name = "AbstractCallSubmissionTypeReviewProcessInfo"
                .Type = GetType(Global.CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewProcess)
                .PropertyType = PropertyTypeEnum.ParentObjectProperty
                .Caption = ""
                .Description = ""
                .IsValueType = False
                .Relationship.TargetCollectionInterface = _
                    GetType(Global.CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewProcessList)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New RelationshipPair("AbstractCallSubmissionTypeReviewProcessId", "AbstractCallSubmissionTypeReviewProcessId", True))
                .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True))
                .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True))
                .Relationship.RelationshipType = RelationshipTypeEnum.Association
                .AccessModifier = AccessModifiers.Public
            End With


            Schema.Add(SProp)

            ' Only this final step registers the finished schema; if anything above throws, no
            ' schema is added for the collection.
            Schemas.Add(Schema)

        End Sub

#End Region

#Region "PropertyDescriptors"
        ''' <summary>
        ''' Returns a collection of custom attributes for this instance of a component.
        ''' </summary>
        ''' <returns>A PropertyDescriptorCollection containing the property descriptions 
        ''' for the properties exposed by the object represented by this collection.</returns>
        ''' <remarks>
        ''' You must do the following
        ''' to expose and call this method, otherwise call TypeDescriptor.GetProperties/GetAttributes.
        ''' <code>
        '''    Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        '''        Return MyBase.PropertyDescriptors()
        '''    End Function
        ''' </code></remarks>
        Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            ' The descriptors describe the item type, not the collection; it is resolved through
            ' the same interface lookup InitializeClass uses.
            Dim apiType As Type = [Global].App.GetAPITypeForInterface(GetType(Global.CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewProcessEmail))
            ' Searches for a public shared PropertyDescriptors method, including one declared on a
            ' base type, since FlattenHierarchy makes inherited static members visible.
            Dim propertyDescriptorsMethod As System.Reflection.MethodInfo = _
                apiType.GetMethod("PropertyDescriptors",  _
                               System.Reflection.BindingFlags.Static Or  _
                               System.Reflection.BindingFlags.Public Or  _
                               System.Reflection.BindingFlags.FlattenHierarchy)
            ' When no such method exists, the standard TypeDescriptor reflection over the item
            ' type is used instead.
            If propertyDescriptorsMethod Is Nothing Then _
                Return System.ComponentModel.TypeDescriptor.GetProperties(apiType)
            ' The method is invoked as shared with no arguments, and its result must be a
            ' PropertyDescriptorCollection for the DirectCast to succeed.
            Return DirectCast( _
                       propertyDescriptorsMethod.Invoke(Nothing, Nothing),  _
                       System.ComponentModel.PropertyDescriptorCollection)
        End Function
#End Region
    End Class
End Namespace
