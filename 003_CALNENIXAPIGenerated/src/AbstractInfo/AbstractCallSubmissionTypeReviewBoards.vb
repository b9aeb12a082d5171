' Defines a bindable, serializable collection of abstract-call submission-type review boards on
' top of the core BusinessObjectCollection. InitializeClass records the list and item interfaces
' and resolves each through App.GetAPITypeForInterface to a concrete type. InitializeSchema reads
' the list interface recorded there, so it has to run after it; it maps the item's properties to
' the ABS_CALL_SUBMISSION_TYPE_REVIEW_BOARD columns, links members and the parent submission type,
' and declares a five-part unique key. The typed Item, Add, AddNew, CreateNew and Remove members
' pass through to the base list, and Fill(id) loads a single board by replacing the filter.
Namespace AbstractInfo
<Global.System.Serializable(), _
Global.System.ComponentModel.Bindable(True), _
Global.System.ComponentModel.ListBindable(True), _
Global.System.ComponentModel.Description("A collection of Abstract Call Submission Type Review Board objects")> _
Partial Public Class AbstractCallSubmissionTypeReviewBoards
    Inherits CALNENIX.API.Core.BusinessObjectCollection
    Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewBoards

#Region "   Constructors    "
    ''' <summary>
    ''' Parameterless constructor; with no explicit MyBase.New, Visual Basic calls the base
    ''' parameterless constructor.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Passes the owning organization and organization unit identifiers straight to the base
    ''' collection.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Builds the collection as a named list under a parent business object, the form a list
    ''' property of another object would take.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Deserialization constructor with the signature .NET serialization expects for a Serializable
    ''' type that rebuilds itself from SerializationInfo; all restoring is left to the base.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.new(info, context)
    End Sub
#End Region

    ''' <summary>
    ''' Sets the type bookkeeping the base collection works from: the list interface, the item
    ''' interface and the concrete types App maps them to.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
        ' A name given through a constructor is kept; the default is used only when the name is
        ' empty.
        If Name.Length = 0 Then Name = "AbstractCallSubmissionTypeReviewBoards"
        CALNENIXNamespace = 29
        _ListInterface = GetType(CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewBoards)
        ' The concrete type comes from App rather than from GetType on this class, so whichever
        ' type App registers for the interface is what the collection reports.
        _ListType = App.GetAPITypeForInterface(_ListInterface)
        _ItemInterface = GetType(CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewBoard)
        _ItemType = App.GetAPITypeForInterface(_ItemInterface)
    End Sub

    ''' <summary>
    ''' Typed indexer for the interface. It returns Nothing for an index outside the list instead of
    ''' raising an error.
    ''' </summary>
    Public ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewBoard Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewBoards.Item
        Get
            ' Valid indexes run from 0 to Count - 1; with three items, indexes 3 and -1 both
            ' return Nothing and index 2 returns the last item.
            If nIndex >= 0 And nIndex < Items.Count Then
                Return MyBase.Item(nIndex)
            Else
                Return Nothing
            End If
        End Get
    End Property
    ''' <summary>
    ''' Loads the board with the given identifier.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal AbstractCallSubmissionTypeReviewBoardId As Long)
        ' Clearing the filter first drops any conditions left from an earlier query, so only the
        ' identifier condition below applies.
        Me.Filter.Reset()

        ' The filter takes text, so the Long is converted; an identifier of 42 becomes the
        ' condition value "42".
        Me.Filter.Add("AbstractCallSubmissionTypeReviewBoardId", CStr(AbstractCallSubmissionTypeReviewBoardId))
        Me.Fill()
    End Sub

#Region "   List Interface Exposure   "
    ''' <summary>
    ''' Adds an item through the base list and reports its position.
    ''' </summary>
    Public Function Add(ByVal Item As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewBoard) As Integer Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewBoards.Add
        MyBase.Add(Item)

        ' Count - 1 is the new item's index when the base Add appends at the end: with two items
        ' already present the call returns 2.
        Return Me.Count - 1
    End Function

    ''' <summary>
    ''' Returns whatever the base AddNew produces, typed as a review board; no flag is set here,
    ''' unlike CreateNew.
    ''' </summary>
    Public Function AddNew() As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewBoard Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewBoards.AddNew
        Return MyBase.AddNew()
    End Function

    ''' <summary>
    ''' Creates an item through BaseCreateNew and sets IsNewObjectFlag on it before returning it;
    ''' nothing here adds it to this list.
    ''' </summary>
    Public Function CreateNew() As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewBoard Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewBoards.CreateNew
        Dim obj As CALNENIX.API.Core.IBusinessObject = MyBase.BaseCreateNew()
        obj.IsNewObjectFlag = True

        Return obj
    End Function

    Public Sub Remove(ByVal Item As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewBoard) Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewBoards.Remove
        MyBase.Remove(Item)
    End Sub
#End Region

    ''' <summary>
    ''' Builds the schema that maps review-board properties to table columns, relations and
    ''' constraints, then registers it in Schemas.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
        Dim item As CALNENIX.API.Core.ISchema = New CALNENIX.API.Core.Schema

        ' The schema is named after the list interface's full name, which InitializeClass must
        ' already have assigned.
        item.Name = _ListInterface.FullName
        item.ItemCaption = "Abstract Call Submission Type Review Board"
        item.TableName = "ABS_CALL_SUBMISSION_TYPE_REVIEW_BOARD"
        item.DatabaseObjectType = Core.DatabaseObjectTypeEnum.Table

        Dim longPi As CALNENIX.API.Core.LongValuePropertyInfo
        Dim stringPi As CALNENIX.API.Core.StringValuePropertyInfo
        Dim datePi As CALNENIX.API.Core.DateValuePropertyInfo
        Dim listPi As CALNENIX.API.Core.ListPropertyInfo

        ' Primary key: key position 1, auto-numbered with the number generated up front, required,
        ' read-only on update and limited to 0 through 999999999999, a twelve-digit range.
        longPi = New CALNENIX.API.Core.LongValuePropertyInfo
        With longPi
            .Name = "AbstractCallSubmissionTypeReviewBoardId"
            .ColumnName = "ABS_CALL_SUBMISSION_TYPE_REVIEW_BOARD_ID"
            .Type = GetType(Long)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DataProperty
            .Caption = "Abstract Call Submission Type Review Board Id"
            .Description = "This value property displays the system generated unique Abstract Call Submission Type Review Board ID."
            .IsValueType = True
            .IsAutoNumbered = True
            .IsNumberGeneratedUpfront = True
            .IsRequired = True
            .IsReadOnly.OnUpdate = True
            .KeyPosition = 1
            .MinValue = 0
            .MaxValue = 999999999999
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "NUMERIC_ID"
        End With
        item.Add(longPi)

        ' OrganizationId is read-only on both insert and update, at most 8 characters and forced
        ' to uppercase; OrganizationUnitId below follows the same rules.
        stringPi = New CALNENIX.API.Core.StringValuePropertyInfo
        With stringPi
            .Name = "OrganizationId"
            .ColumnName = "ORG_ID"
            .Type = GetType(String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DataProperty
            .Caption = "Organization Id"
            .Description = "This value property identifies the organization that owns the abstract call submission type for which the review board is being created."
            .IsValueType = True
            .IsRequired = True
            .IsReadOnly.OnInsert = True
            .IsReadOnly.OnUpdate = True
            .MaxLength = 8
            .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "ORG"
        End With
        item.Add(stringPi)

        stringPi = New CALNENIX.API.Core.StringValuePropertyInfo
        With stringPi
            .Name = "OrganizationUnitId"
            .ColumnName = "ORG_UNIT_ID"
            .Type = GetType(String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DataProperty
            .Caption = "Organization Unit Id"
            .Description = "This value property identifies the organization unit that owns the abstract call submission type for which the review board is being created."
            .IsValueType = True
            .IsRequired = True
            .IsReadOnly.OnInsert = True
            .IsReadOnly.OnUpdate = True
            .MaxLength = 8
            .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "ORG"
        End With
        item.Add(stringPi)

        ' The call code and the submission type code below are also read-only on insert and
        ' update, with a maximum of 24 characters each; together with the organization fields they
        ' identify the owning submission type.
        stringPi = New CALNENIX.API.Core.StringValuePropertyInfo
        With stringPi
            .Name = "AbstractCallCode"
            .ColumnName = "ABS_CALL_CODE"
            .Type = GetType(String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DataProperty
            .Caption = "Abstract Call Code"
            .Description = "This value property identifies the call for papers or call for participation related to the call submission type for which the review board is being created."
            .IsValueType = True
            .IsRequired = True
            .IsReadOnly.OnInsert = True
            .IsReadOnly.OnUpdate = True
            .MaxLength = 24
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "PRODUCT_CODE"
        End With
        item.Add(stringPi)

        stringPi = New CALNENIX.API.Core.StringValuePropertyInfo
        With stringPi
            .Name = "SubmissionTypeCode"
            .ColumnName = "SUBMISSION_TYPE_CODE"
            .Type = GetType(String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DataProperty
            .Caption = "Submission Type Code"
            .Description = "This value property displays the submission type for which the review board is being created."
            .IsValueType = True
            .IsRequired = True
            .IsReadOnly.OnInsert = True
            .IsReadOnly.OnUpdate = True
            .MaxLength = 24
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "PRODUCT_CODE"
        End With
        item.Add(stringPi)

        ' ReviewBoard is the board's own code. Unlike the owning-type fields it has no read-only
        ' flags, so it can be set on insert and changed on update; it is required and limited to
        ' 24 characters.
        stringPi = New CALNENIX.API.Core.StringValuePropertyInfo
        With stringPi
            .Name = "ReviewBoard"
            .ColumnName = "REVIEW_BOARD"
            .Type = GetType(String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DataProperty
            .Caption = "Review Board"
            .Description = "This value property identifies the user-defined code for the review board.   "
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 24
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "PRODUCT_CODE"
        End With
        item.Add(stringPi)

        ' Description is required and holds up to 255 characters.
        stringPi = New CALNENIX.API.Core.StringValuePropertyInfo
        With stringPi
            .Name = "Description"
            .ColumnName = "DESCRIPTION"
            .Type = GetType(String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DataProperty
            .Caption = "Description"
            .Description = "This value property identifies a description of the review board."
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 255
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "LONG_DESCRIPTION"
        End With
        item.Add(stringPi)

        ' Comments is the one text field with no IsRequired setting, so it may stay empty; it
        ' allows up to 2000 characters.
        stringPi = New CALNENIX.API.Core.StringValuePropertyInfo
        With stringPi
            .Name = "Comments"
            .ColumnName = "COMMENTS"
            .Type = GetType(String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DataProperty
            .Caption = "Comments"
            .Description = "This value property identifies any additional comments about the review board."
            .IsValueType = True
            .MaxLength = 2000
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "COMMENTS_LONG"
        End With
        item.Add(stringPi)

        ' Creation audit fields: AddedOn and the AddedBy that follows are required, and AddedBy is
        ' uppercased and limited to 20 characters.
        datePi = New CALNENIX.API.Core.DateValuePropertyInfo
        With datePi
            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(Date)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DataProperty
            .Caption = "Added On"
            .Description = "This value property displays the date the record was created."
            .IsValueType = True
            .IsRequired = True
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "datetime"
        End With
        item.Add(datePi)

        stringPi = New CALNENIX.API.Core.StringValuePropertyInfo
        With stringPi
            .Name = "AddedBy"
            .ColumnName = "ADDOPER"
            .Type = GetType(String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DataProperty
            .Caption = "Added By"
            .Description = "This value property displays the user ID of the person who created the record."
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 20
            .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "USER_ID"
        End With
        item.Add(stringPi)

        ' Modification audit fields: ChangedOn and ChangedBy carry no IsRequired setting, so a
        ' record that was never changed may leave them empty.
        datePi = New CALNENIX.API.Core.DateValuePropertyInfo
        With datePi
            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            .Type = GetType(Date)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DataProperty
            .Caption = "Changed On"
            .Description = "This value property displays the date the record was last modified."
            .IsValueType = True
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "datetime"
        End With
        item.Add(datePi)

        stringPi = New CALNENIX.API.Core.StringValuePropertyInfo
        With stringPi
            .Name = "ChangedBy"
            .ColumnName = "MODOPER"
            .Type = GetType(String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DataProperty
            .Caption = "Changed By"
            .Description = "This value property displays the user ID of the person who last modified the record."
            .IsValueType = True
            .MaxLength = 20
            .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "USER_ID"
        End With
        item.Add(stringPi)

        ' ConcurrencyId is required and has the same 0 to 999999999999 range as the key.
        longPi = New CALNENIX.API.Core.LongValuePropertyInfo
        With longPi
            .Name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"
            .Type = GetType(Long)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DataProperty
            .Caption = "Concurrency Id"
            .Description = "This value property displays the concurrency ID."
            .IsValueType = True
            .IsRequired = True
            .MinValue = 0
            .MaxValue = 999999999999
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "CONCURRENCY_ID"
        End With
        item.Add(longPi)

        ' Member list of the board, declared as a Composition relationship. Its single pair
        ' matches AbstractCallSubmissionTypeReviewBoardId on both sides and is built with True and
        ' the ExportCollection propagation flag; MinOccurs and MaxOccurs are both 0.
        listPi = New CALNENIX.API.Core.ListPropertyInfo
        With listPi
            .Name = "AbstractCallSubmissionTypeReviewBoardMembers"
            .Type = GetType(CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewBoardMembers)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ListProperty
            .Caption = ""
            .Description = "This list property displays the members of the review board."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewBoardMembers)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 0
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("AbstractCallSubmissionTypeReviewBoardId", "AbstractCallSubmissionTypeReviewBoardId", True, CALNENIX.Enumerations.ValuePropogationFlags.ExportCollection))
            .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.Composition
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
        End With
        item.Add(listPi)

        ' Link to the owning submission type. Type names the single-item interface while the
        ' target is the collection interface, and MaxOccurs 1 allows at most one match.
        listPi = New CALNENIX.API.Core.ListPropertyInfo
        With listPi
            .Name = "AbstractCallSubmissionTypeInfo"
            .Type = GetType(CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ListProperty
            .Caption = ""
            .Description = "This list property displays information about the submission type."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypes)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 1
            ' The four pairs join on the full owning key of organization, organization unit, call
            ' code and submission type code; leaving one out would let boards match submission
            ' types of other calls or units.
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationId", "OrganizationId"))
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId"))
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("AbstractCallCode", "AbstractCallCode"))
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("SubmissionTypeCode", "SubmissionTypeCode"))
            ' Association, unlike the Composition used for members.
            .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.Association
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
        End With
        item.Add(listPi)

        ' The unique constraint is added empty, then filled by indexing the last entry, which is
        ' the list just added.
        item.UniqueConstraints.Add(New Core.PropertyInfoList)
        With item.UniqueConstraints(item.UniqueConstraints.Count - 1)
            ' Lookups by name find the property infos added above, so this block has to come after
            ' those item.Add calls. With ReviewBoard included, one submission type cannot have two
            ' boards with the same code, while other submission types can reuse that code.
            .Add(item("OrganizationId"))
            .Add(item("OrganizationUnitId"))
            .Add(item("AbstractCallCode"))
            .Add(item("SubmissionTypeCode"))
            .Add(item("ReviewBoard"))
        End With

        ' Registers the finished schema; none of the definitions above takes effect until this
        ' line adds it.
        Me.Schemas.Add(item)
    End Sub


    ''' <summary>
    ''' Shared method that hides the inherited one and returns the property descriptors of the
    ''' concrete review-board item type, not of this collection.
    ''' </summary>
    Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        Dim t As Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewBoard))
        ' FlattenHierarchy makes a public static PropertyDescriptors inherited by the item type
        ' count as well as one it declares itself.
        Dim mi As System.Reflection.MethodInfo = t.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Public _
                Or System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.FlattenHierarchy)

        ' When the item type has no such method, the standard TypeDescriptor listing of its
        ' properties is used.
        If mi Is Nothing Then
            Return ComponentModel.TypeDescriptor.GetProperties(t)
        Else
            ' The static method is invoked with no instance and no arguments; the Object it
            ' returns is converted to PropertyDescriptorCollection on return.
            Return mi.Invoke(Nothing, Nothing)
        End If
    End Function


End Class
End Namespace
