' Defines a data-bound business object for one text block of an abstract submission, and a
' collection class for abstract submission topics, both built on the Core business object
' framework. The text block reads and writes each field through the base class's Getter and Setter
' by property name. It exposes its code-typed fields both as Core.ICode objects and as strings.
' The topics collection declares its table mapping in InitializeSchema, narrows loading through
' Fill's filter, and hands out typed items whose concrete types are resolved through
' App.GetAPITypeForInterface. Both classes publish a shared PropertyDescriptors function, so
' binding code can get property metadata without creating an instance.
Namespace AbstractInfo

    ''' <summary>
    ''' Each property below is a thin typed wrapper: the value lives in the base object under the
    ''' property's name, so renaming one here must be matched in the names passed to Getter and
    ''' Setter and in the list sorted by PropertyDescriptors.
    ''' </summary>
    <System.Serializable()> _
    <System.ComponentModel.Description("Abstract Submission Text Block")> _
    Public Class AbstractSubmissionTextBlock
        Inherits Core.BusinessObject
        Implements API.AbstractInfo.IAbstractSubmissionTextBlock

        ''' <summary>
        ''' Held in a plain field rather than in the base object's value store, so it is not read
        ''' through Getter and is not among the names ordered in PropertyDescriptors. It starts as
        ''' an empty string rather than Nothing until code in the same assembly assigns it.
        ''' </summary>
        Friend _AnswerConsolidatedValue As String = String.Empty

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal Container As Core.IBusinessObjectCollection)
            ' Passes Nothing as the row, so the object is attached to its container without any
            ' DataRow being handed to the base class.
            MyBase.New(Container, Nothing)
        End Sub

        Public Sub New(ByVal Container As Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
            ' Passes the container and the data row straight to the base constructor; this class
            ' does no row handling of its own.
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As Core.ISchema)
            MyBase.New(Schema)
        End Sub

        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            ' Constructor with the signature that runtime serialization uses to rebuild the
            ' object; all restoring is left to the base class.
            MyBase.New(info, context)
        End Sub

        Public Overrides ReadOnly Property ContainerType() As System.Type
            Get
                ' Names the collection type this item belongs in, so base class code can pair the
                ' item with AbstractSubmissionTextBlocks.
                Return GetType(AbstractSubmissionTextBlocks)
            End Get
        End Property

        Public Overridable Property AbstractSubmissionTextBlockId() As Long Implements API.AbstractInfo.IAbstractSubmissionTextBlock.AbstractSubmissionTextBlockId
            Get
                ' Like every value property here, the result goes through CType, so Getter must
                ' return something convertible to Long for this name.
                Return CType(Getter("AbstractSubmissionTextBlockId"), Long)
            End Get
            Set(ByVal Value As Long)
                Setter("AbstractSubmissionTextBlockId", Value)
            End Set
        End Property

        Public Overridable Property AbstractSubmissionId() As Long Implements API.AbstractInfo.IAbstractSubmissionTextBlock.AbstractSubmissionId
            Get
                Return CType(Getter("AbstractSubmissionId"), Long)
            End Get
            Set(ByVal Value As Long)
                Setter("AbstractSubmissionId", Value)
            End Set
        End Property

        Public Overridable Property AbstractCallSubmissionTypeTextBlockControlId() As Long Implements API.AbstractInfo.IAbstractSubmissionTextBlock.AbstractCallSubmissionTypeTextBlockControlId
            Get
                Return CType(Getter("AbstractCallSubmissionTypeTextBlockControlId"), Long)
            End Get
            Set(ByVal Value As Long)
                Setter("AbstractCallSubmissionTypeTextBlockControlId", Value)
            End Set
        End Property

        Public Overridable Property BlockTypeCode() As Core.ICode Implements API.AbstractInfo.IAbstractSubmissionTextBlock.BlockTypeCode
            Get
                ' The base value is cast to Core.ICode; the String companion property below reads
                ' the same stored value under the same name.
                Return CType(Getter("BlockTypeCode"), Core.ICode)
            End Get
            Set(ByVal Value As Core.ICode)
                Setter("BlockTypeCode", Value)
            End Set
        End Property
        Public Property BlockTypeCodeString() As String Implements API.AbstractInfo.IAbstractSubmissionTextBlock.BlockTypeCodeString
            Get
                ' The extra True argument to Getter, together with CStr, yields a string for the
                ' same BlockTypeCode value that the ICode property returns as an object.
                Return CStr(Getter("BlockTypeCode", True))
            End Get
            Set(ByVal Value As String)
                ' Looks up Value in the code list reached through the current BlockTypeCode object
                ' and stores the resulting code object. A BlockTypeCode instance must therefore
                ' already be present before a string can be assigned.
                Me.BlockTypeCode = Me.BlockTypeCode.List(Value).ToCodeObject
            End Set
        End Property


        Public Overridable Property BlockSequence() As Integer Implements API.AbstractInfo.IAbstractSubmissionTextBlock.BlockSequence
            Get
                Return CType(Getter("BlockSequence"), Integer)
            End Get
            Set(ByVal Value As Integer)
                Setter("BlockSequence", Value)
            End Set
        End Property

        Public Overridable Property Heading() As String Implements API.AbstractInfo.IAbstractSubmissionTextBlock.Heading
            Get
                Return CType(Getter("Heading"), String)
            End Get
            Set(ByVal Value As String)
                Setter("Heading", Value)
            End Set
        End Property

        Public Overridable Property BlockText() As String Implements API.AbstractInfo.IAbstractSubmissionTextBlock.BlockText
            Get
                Return CType(Getter("BlockText"), String)
            End Get
            Set(ByVal Value As String)
                Setter("BlockText", Value)
            End Set
        End Property

        Public Overridable Property WordCount() As Long Implements API.AbstractInfo.IAbstractSubmissionTextBlock.WordCount
            Get
                Return CType(Getter("WordCount"), Long)
            End Get
            Set(ByVal Value As Long)
                Setter("WordCount", Value)
            End Set
        End Property

        Public Overridable Property IncludeInProductDescriptionFlag() As Boolean Implements API.AbstractInfo.IAbstractSubmissionTextBlock.IncludeInProductDescriptionFlag
            Get
                Return CType(Getter("IncludeInProductDescriptionFlag"), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Setter("IncludeInProductDescriptionFlag", Value)
            End Set
        End Property

        ''' <summary>
        ''' The audit values from here through ConcurrencyId have no setter, so callers cannot
        ''' change them through this class.
        ''' </summary>
        Public Overridable ReadOnly Property AddedOn() As Date Implements API.AbstractInfo.IAbstractSubmissionTextBlock.AddedOn
            Get
                Return CType(Getter("AddedOn"), Date)
            End Get
        End Property

        Public Overridable ReadOnly Property AddedBy() As String Implements API.AbstractInfo.IAbstractSubmissionTextBlock.AddedBy
            Get
                Return CType(Getter("AddedBy"), String)
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedOn() As Date Implements API.AbstractInfo.IAbstractSubmissionTextBlock.ChangedOn
            Get
                Return CType(Getter("ChangedOn"), Date)
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedBy() As String Implements API.AbstractInfo.IAbstractSubmissionTextBlock.ChangedBy
            Get
                Return CType(Getter("ChangedBy"), String)
            End Get
        End Property

        Public Overridable ReadOnly Property ConcurrencyId() As Long Implements API.AbstractInfo.IAbstractSubmissionTextBlock.ConcurrencyId
            Get
                Return CType(Getter("ConcurrencyId"), Long)
            End Get
        End Property

        Public Overridable ReadOnly Property AbstractCallSubmissionTypeTextBlockControlInfo() As API.AbstractInfo.IAbstractCallSubmissionTypeTextBlockControl Implements API.AbstractInfo.IAbstractSubmissionTextBlock.AbstractCallSubmissionTypeTextBlockControlInfo
            Get
                ' The related object is returned by Getter under this name; CType raises an
                ' exception if the value is an object that does not implement the interface, while
                ' Nothing passes through.
                Return CType(Getter("AbstractCallSubmissionTypeTextBlockControlInfo"), API.AbstractInfo.IAbstractCallSubmissionTypeTextBlockControl)
            End Get
        End Property

        Public Overridable ReadOnly Property AbstractSubmissionInfo() As API.AbstractInfo.IAbstractSubmission Implements API.AbstractInfo.IAbstractSubmissionTextBlock.AbstractSubmissionInfo
            Get
                Return CType(Getter("AbstractSubmissionInfo"), API.AbstractInfo.IAbstractSubmission)
            End Get
        End Property

        Public Overridable Property BlockAnswerSubcode() As Core.ICode Implements API.AbstractInfo.IAbstractSubmissionTextBlock.BlockAnswerSubcode
            Get
                Return CType(Getter("BlockAnswerSubcode"), Core.ICode)
            End Get
            Set(ByVal Value As Core.ICode)
                Setter("BlockAnswerSubcode", Value)
            End Set
        End Property
        Public Property BlockAnswerSubcodeString() As String Implements API.AbstractInfo.IAbstractSubmissionTextBlock.BlockAnswerSubcodeString
            Get
                ' Same True-argument string read as BlockTypeCodeString, applied to the
                ' BlockAnswerSubcode value.
                Return CStr(Getter("BlockAnswerSubcode", True))
            End Get
            Set(ByVal Value As String)
                ' Same lookup pattern as BlockTypeCodeString: the current BlockAnswerSubcode
                ' supplies the list, so it must be set before a string is assigned.
                Me.BlockAnswerSubcode = Me.BlockAnswerSubcode.List(Value).ToCodeObject
            End Set
        End Property


        Public Overridable Property BlockAnswerDate() As Date Implements API.AbstractInfo.IAbstractSubmissionTextBlock.BlockAnswerDate
            Get
                Return CType(Getter("BlockAnswerDate"), Date)
            End Get
            Set(ByVal Value As Date)
                Setter("BlockAnswerDate", Value)
            End Set
        End Property

        Public Overridable Property TextBlockCode() As Core.ICode Implements API.AbstractInfo.IAbstractSubmissionTextBlock.TextBlockCode
            Get
                Return CType(Getter("TextBlockCode"), Core.ICode)
            End Get
            Set(ByVal Value As Core.ICode)
                Setter("TextBlockCode", Value)
            End Set
        End Property
        Public Property TextBlockCodeString() As String Implements API.AbstractInfo.IAbstractSubmissionTextBlock.TextBlockCodeString
            Get
                Return CStr(Getter("TextBlockCode", True))
            End Get
            Set(ByVal Value As String)
                ' The current TextBlockCode supplies the list used to resolve Value, so assigning
                ' a string needs an existing TextBlockCode object.
                Me.TextBlockCode = Me.TextBlockCode.List(Value).ToCodeObject
            End Set
        End Property


        Public Overridable Property Comments() As String Implements API.AbstractInfo.IAbstractSubmissionTextBlock.Comments
            Get
                Return CType(Getter("Comments"), String)
            End Get
            Set(ByVal Value As String)
                Setter("Comments", Value)
            End Set
        End Property

        Public Overridable ReadOnly Property AnswerConsolidatedValue() As String Implements API.AbstractInfo.IAbstractSubmissionTextBlock.AnswerConsolidatedValue
            Get
                ' Returns the field directly, bypassing the base value store that every other
                ' property uses.
                Return Me._AnswerConsolidatedValue
            End Get
        End Property

        ''' <summary>
        ''' Use PropertyDescriptors.Find(propertyname, ignorecase) to get a specific prop
        ''' </summary>
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

            ' Builds the bindable property list for the text block type without needing an
            ' instance, ordered by the names assigned below.
            Dim pdc As System.ComponentModel.PropertyDescriptorCollection
            Dim sortedNames() As String
            Dim attributes() As System.Attribute

            ' An upper bound of 17 gives 18 slots, indices 0 to 17, matching the 18 names assigned
            ' below; adding a name to the ordering needs the bound raised too.
            ReDim sortedNames(17)
            ' A single filter attribute is used, so only properties marked Bindable(True) are
            ' returned.
            ReDim attributes(0)

            ' PropertyDescriptorCollection.Sort places these names first in this order, and any
            ' other returned property follows them in the collection's default sort.
            sortedNames(0) = "AbstractSubmissionTextBlockId"
            sortedNames(1) = "AbstractSubmissionId"
            sortedNames(2) = "AbstractCallSubmissionTypeTextBlockControlId"
            sortedNames(3) = "BlockTypeCode"
            sortedNames(4) = "BlockSequence"
            sortedNames(5) = "Heading"
            sortedNames(6) = "BlockText"
            sortedNames(7) = "WordCount"
            sortedNames(8) = "IncludeInProductDescriptionFlag"
            sortedNames(9) = "AddedOn"
            sortedNames(10) = "AddedBy"
            sortedNames(11) = "ChangedOn"
            sortedNames(12) = "ChangedBy"
            sortedNames(13) = "ConcurrencyId"
            sortedNames(14) = "BlockAnswerSubcode"
            sortedNames(15) = "BlockAnswerDate"
            sortedNames(16) = "TextBlockCode"
            sortedNames(17) = "Comments"
            attributes(0) = New System.ComponentModel.BindableAttribute(True)
            ' The interface is first mapped to its registered concrete type, and App.TypeCache
            ' then supplies that type's properties filtered by the Bindable attribute.
            pdc = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(API.AbstractInfo.IAbstractSubmissionTextBlock)), attributes)
            Return pdc.Sort(sortedNames)
        End Function
    End Class


    ''' <summary>
    ''' Typed collection of topic items: the base collection does the storage and loading, while
    ''' this class supplies the schema, a two-value Fill, and casts to the topic interface.
    ''' </summary>
    <System.Serializable()> _
    <System.ComponentModel.ListBindable(True)> _
    <System.ComponentModel.Bindable(True)> _
    <System.ComponentModel.Description("A collection of Abstract Submission Topic objects")> _
    Public Class AbstractSubmissionTopics
        Inherits Core.BusinessObjectCollection
        Implements API.AbstractInfo.IAbstractSubmissionTopics
        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            ' The org and org-unit identifiers are forwarded unchanged to the base collection.
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        Public Sub New(ByVal Name As String, ByVal ParentObject As Core.IBusinessObject)
            ' The name given here is kept by InitializeClass, which only assigns a default when
            ' Name is empty.
            MyBase.New(Name, ParentObject)
        End Sub
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub
        ''' <summary>
        ''' Sets the type metadata the base collection uses to create and cast items; each type is
        ''' resolved from its interface, so each interface field is set before the call that reads
        ''' it.
        ''' </summary>
        Protected Overrides Sub InitializeClass()
            ' For example, an empty Name becomes AbstractSubmissionTopics, while a name passed
            ' through the named constructor stays as given.
            If Me.Name.Length = 0 Then Me.Name = "AbstractSubmissionTopics"
            Me.CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.AbstractInfo
            Me._ListInterface = GetType(API.AbstractInfo.IAbstractSubmissionTopics)
            Me._ListType = App.GetAPITypeForInterface(Me._ListInterface)
            Me._ItemInterface = GetType(API.AbstractInfo.IAbstractSubmissionTopic)
            Me._ItemType = App.GetAPITypeForInterface(Me._ItemInterface)
        End Sub
        Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As API.AbstractInfo.IAbstractSubmissionTopic Implements API.AbstractInfo.IAbstractSubmissionTopics.Item
            Get
                ' Returns Nothing rather than raising for an out-of-range index: with three items,
                ' indices 0 to 2 return items, while -1 or 3 return Nothing. And evaluates both
                ' comparisons, which has no effect here because neither has side effects.
                If nIndex >= 0 And nIndex < Me.Items.Count Then
                    Return CType(MyBase.Item(nIndex), API.AbstractInfo.IAbstractSubmissionTopic)
                Else
                    Return Nothing
                End If
            End Get
        End Property

        Public Overridable Overloads Sub Fill(ByVal AbstractSubmissionId As Long, ByVal Topic As String) Implements API.AbstractInfo.IAbstractSubmissionTopics.Fill
            ' Clears earlier criteria, so repeated calls replace the filter instead of adding more
            ' conditions.
            Me.Filter.Reset()
            ' The id goes into the filter in its string form; for example, 42 becomes "42".
            Me.Filter.Add("AbstractSubmissionId", CStr(AbstractSubmissionId))
            Me.Filter.Add("Topic", Topic)
            ' The parameterless base Fill then loads using both criteria, which together match the
            ' two key positions declared in InitializeSchema.
            Me.Fill()
        End Sub
        Public Function Add(ByVal Item As API.AbstractInfo.IAbstractSubmissionTopic) As Integer Implements API.AbstractInfo.IAbstractSubmissionTopics.Add
            MyBase.Add(CType(Item, Core.IBusinessObject))
            ' Reports the new item's index as Count - 1, which relies on the base Add appending at
            ' the end; adding to a list of 4 items returns 4.
            Add = Me.Count - 1
        End Function

        Public Function AddNew() As API.AbstractInfo.IAbstractSubmissionTopic Implements API.AbstractInfo.IAbstractSubmissionTopics.AddNew
            ' Creation is left to the base AddNew; this method only narrows the result to the
            ' topic interface.
            Return CType(MyBase.AddNew, API.AbstractInfo.IAbstractSubmissionTopic)
        End Function

        Public Function CreateNew() As API.AbstractInfo.IAbstractSubmissionTopic Implements API.AbstractInfo.IAbstractSubmissionTopics.CreateNew
            Dim Item As Core.IBusinessObject
            ' The item from BaseCreateNew is marked new before being cast; this method itself
            ' makes no call to Add.
            Item = MyBase.BaseCreateNew()
            Item.IsNewObjectFlag = True
            Return CType(Item, API.AbstractInfo.IAbstractSubmissionTopic)
        End Function

        Public Sub Remove(ByVal Item As API.AbstractInfo.IAbstractSubmissionTopic) Implements API.AbstractInfo.IAbstractSubmissionTopics.Remove
            MyBase.Remove(CType(Item, Core.IBusinessObject))
        End Sub

        ''' <summary>
        ''' Describes the ABS_SUBMISSION_TOPIC table: each property info maps a property name to a
        ''' column with its type, limits and flags, is added in the order built here, and the
        ''' finished schema is registered last.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()
            Dim s As Core.ISchema
            Dim pi As Core.PropertyInfo
            Dim vpi As Core.StringValuePropertyInfo
            Dim vpi2 As Core.CodePropertyInfo
            Dim lpi As Core.ListPropertyInfo
            Dim dvpi As Core.DateValuePropertyInfo
            Dim VPI11 As Core.BooleanValuePropertyInfo
            Dim VPI18 As Core.LongValuePropertyInfo
            s = New Core.Schema()
            ' The schema is named after the list interface's full name, so _ListInterface must
            ' already be set by InitializeClass when this runs.
            s.Name = Me._ListInterface.FullName
            s.ItemCaption = "Abstract Submission Topic"
            s.TableName = "ABS_SUBMISSION_TOPIC"
            s.DatabaseObjectType = Core.DatabaseObjectTypeEnum.Table

            ' Variables such as pi, vpi and dvpi are reused for several properties; each instance
            ' is added to the schema before its variable is given a new one.
            pi = New Core.LongValuePropertyInfo

            With CType(pi, Core.LongValuePropertyInfo)
                .Name = "AbstractSubmissionId"
                .ColumnName = "ABS_SUBMISSION_ID"
                .Type = GetType(Long)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Abstract Submission Id"
                .Description = "Abstract Submission Id"
                .IsValueType = True
                .IsRequired = True
                .IsReadOnly.OnInsert = True
                .IsReadOnly.OnUpdate = True
                ' Key position 1 of a two-part key; Topic holds position 2, so a row is identified
                ' by the submission id together with the topic.
                .KeyPosition = 1
                .MinValue = 0
                ' Allows 0 through 999,999,999,999, which is twelve digits; a value of
                ' 1,000,000,000,000 is above MaxValue.
                .MaxValue = 999999999999
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "NUMERIC_ID"
            End With

            CType(s, Core.IPropertyInfoList).Add(pi)
            VPI11 = New Core.BooleanValuePropertyInfo

            With CType(VPI11, Core.BooleanValuePropertyInfo)
                .Name = "PrimaryTopicFlag"
                .ColumnName = "PRIMARY_TOPIC_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Primary Topic Flag"
                .Description = "Primary Topic Flag"
                .IsValueType = True
                ' The flag defaults to False when no value is supplied.
                .DefaultValue = False
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With

            CType(s, Core.IPropertyInfoList).Add(VPI11)
            dvpi = New Core.DateValuePropertyInfo

            With CType(dvpi, Core.DateValuePropertyInfo)
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(Date)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Added On"
                .Description = "Added On"
                .IsValueType = True
                .IsRequired = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "datetime"
            End With

            CType(s, Core.IPropertyInfoList).Add(dvpi)
            vpi = New Core.StringValuePropertyInfo

            With CType(vpi, Core.StringValuePropertyInfo)
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Added By"
                .Description = "Added By"
                .IsValueType = True
                .IsRequired = True
                ' At most 20 characters, with the Uppercase capitalization rule applied; ChangedBy
                ' below uses the same limits but is not required.
                .MaxLength = 20
                .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "USER_ID"
            End With

            CType(s, Core.IPropertyInfoList).Add(vpi)
            dvpi = New Core.DateValuePropertyInfo

            With CType(dvpi, Core.DateValuePropertyInfo)
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(Date)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Changed On"
                .Description = "Changed On"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "datetime"
            End With

            CType(s, Core.IPropertyInfoList).Add(dvpi)
            vpi = New Core.StringValuePropertyInfo

            With CType(vpi, Core.StringValuePropertyInfo)
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Changed By"
                .Description = "Changed By"
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "USER_ID"
            End With

            CType(s, Core.IPropertyInfoList).Add(vpi)
            VPI18 = New Core.LongValuePropertyInfo

            With CType(VPI18, Core.LongValuePropertyInfo)
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(Long)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Concurrency Id"
                .Description = "Concurrency Id"
                .IsValueType = True
                ' Required, with the same 0 to 999,999,999,999 range as AbstractSubmissionId.
                .IsRequired = True
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "CONCURRENCY_ID"
            End With

            CType(s, Core.IPropertyInfoList).Add(VPI18)
            vpi = New Core.StringValuePropertyInfo

            With CType(vpi, Core.StringValuePropertyInfo)
                .Name = "Topic"
                .ColumnName = "TOPIC"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Topic"
                .Description = "Topic"
                .IsValueType = True
                .IsRequired = True
                ' Read-only on update but not on insert, so the topic can be set when a row is
                ' created and not changed afterwards. It holds at most 24 characters.
                .IsReadOnly.OnUpdate = True
                .KeyPosition = 2
                .MaxLength = 24
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "varchar"
            End With

            CType(s, Core.IPropertyInfoList).Add(vpi)
            vpi2 = New Core.CodePropertyInfo

            ' Code-typed property whose values are of type Core.TopicCode; like Topic, it is
            ' read-only on update.
            With CType(vpi2, Core.CodePropertyInfo)
                .Name = "TopicCode"
                .ColumnName = "TOPIC_CODE"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.Code
                .Type = GetType(Core.TopicCode)
                .Caption = "Topic Code"
                .Description = "Topic Code"
                .IsReadOnly.OnUpdate = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                ' Four code parameters are attached, each built from one name used for both string
                ' arguments and False as the flag.
                .Parameters.Add(New Core.CodeParameter("AbstractCallCode", "AbstractCallCode", False)) 'code parameter
                .Parameters.Add(New Core.CodeParameter("SubmissionTypeCode", "SubmissionTypeCode", False)) 'code parameter
                .Parameters.Add(New Core.CodeParameter("ValidateControlCode", "ValidateControlCode", False)) 'code parameter
                .Parameters.Add(New Core.CodeParameter("ValidationCode", "ValidationCode", False)) 'code parameter
            End With

            CType(s, Core.IPropertyInfoList).Add(vpi2)
            lpi = New Core.ListPropertyInfo

            ' Association to at most one submission (MinOccurs 0, MaxOccurs 1), reached through
            ' the IAbstractSubmissions collection interface; no ColumnName is set for it.
            With CType(lpi, Core.ListPropertyInfo)
                .Name = "AbstractSubmissionInfo"
                .Type = GetType(API.AbstractInfo.IAbstractSubmission)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
                .Caption = ""
                .Description = ""
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(API.AbstractInfo.IAbstractSubmissions)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                ' Pairs this item's AbstractSubmissionId with the submission's
                ' AbstractSubmissionId, with no value propagation flags set.
                .Relationship.Add(New Core.RelationshipPair("AbstractSubmissionId", "AbstractSubmissionId", True, CALNENIX.Enumerations.ValuePropogationFlags.None))
                .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.Association
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            End With

            CType(s, Core.IPropertyInfoList).Add(lpi)
            ' Registering the schema is the last step, after every property info has been added to
            ' it.
            Me.Schemas.Add(s)
        End Sub

        ''' <summary>
        ''' Use PropertyDescriptors.Find(propertyname, ignorecase) to get a specific prop
        ''' </summary>
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            ' Delegates to the item type's own shared PropertyDescriptors found by reflection, so
            ' the collection reports the same list its items would.
            Dim Type As System.Type
            Dim PropertiesMethod As System.Reflection.MethodInfo
            Type = App.GetAPITypeForInterface(GetType(API.AbstractInfo.IAbstractSubmissionTopic))
            ' FlattenHierarchy, together with Static and Public, also finds a public shared
            ' PropertyDescriptors declared on a base class of the item type.
            PropertiesMethod = Type.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
            If PropertiesMethod Is Nothing Then
                ' When the item type has no such method, this falls back to
                ' TypeDescriptor.GetProperties, which returns the type's properties without the
                ' custom ordering or Bindable filter.
                Return System.ComponentModel.TypeDescriptor.GetProperties(Type)
            End If
            ' Invoke with Nothing as both target and arguments calls the shared, parameterless
            ' method.
            Return CType(PropertiesMethod.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
        End Function
    End Class

End Namespace
