Imports System.ComponentModel, System.Reflection, CALNENIX.API.Core, CALNENIX.Enumerations

Namespace ApplicationInfo

    ''' <summary>
    ''' A collection of Arc Purge Histories
    ''' </summary>
    <Serializable(), ComponentModel.Bindable(True), ComponentModel.ListBindable(True), _
     ComponentModel.Description("A collection of Arc Purge History objects")> _
    Public Class ArcPurgeHistories
        Inherits BusinessObjectCollection
        Implements API.ApplicationInfo.IArcPurgeHistories

        Public Sub New()
        End Sub

        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        Public Sub New(info As Runtime.Serialization.SerializationInfo, context As Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        ''' <summary>
        ''' Name is only defaulted when empty, so a name passed to the constructor is kept.
        ''' </summary>
        Protected Overrides Sub InitializeClass()

            'Classification
            If Name.Length = 0 Then
                Name = "ArcPurgeHistories"
            End If
            CalnenixNamespace = NamespaceEnum.ApplicationInfo
            _ListInterface = GetType(API.ApplicationInfo.IArcPurgeHistories)
            ' The list and item types are looked up from their interfaces instead of naming the
            ' classes here.
            _ListType = [Global].App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(API.ApplicationInfo.IArcPurgeHistory)
            _ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)
        End Sub

        ''' <summary>
        ''' Gets the specified item object from the collection
        ''' </summary>
        ''' <param name="nIndex">The numeric index of the item in the collection to return</param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        <Description("Gets the Arc Purge History object item identified by the specified numeric index value")>
        Public ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.ApplicationInfo.IArcPurgeHistory Implements API.ApplicationInfo.IArcPurgeHistories.Item
            Get
                ' An index outside 0 to Count - 1, including a negative one, returns Nothing
                ' instead of throwing, so callers must check the result.
                If nIndex >= 0 And nIndex < Items.Count Then
                    Return MyBase.Item(nIndex)
                Else
                    Return Nothing
                End If
            End Get
        End Property

        ''' <summary>
        ''' Fills the collection with business objects from the database using the specified criteria
        ''' </summary>
        Public Overridable Overloads Sub Fill(ApplicationName As String, RunDate As Date, ArchiveRunmodeCode As String)
            ' The filter is reset first so criteria from an earlier Fill call are not combined
            ' with these three.
            Filter.Reset()
            Filter.Add("ApplicationName", ApplicationName)
            ' CStr formats the date with the current culture, and a value at midnight yields only
            ' the date part, so the filter text differs between cultures and between values with
            ' and without a time.
            Filter.Add("RunDate", CStr(RunDate))
            Filter.Add("ArchiveRunmodeCode", ArchiveRunmodeCode)
            Me.Fill()
        End Sub

        ''' <summary>
        ''' Adds the specified item that has already been created
        ''' </summary>
        ''' <param name="Item">An item to </param>
        ''' <remarks>The item is added to the end of the collection with no checks for duplicates</remarks>
        Public Function Add(ByVal Item As API.ApplicationInfo.IArcPurgeHistory) As Integer Implements API.ApplicationInfo.IArcPurgeHistories.Add
            MyBase.Add(Item)
            ' The item is appended at the end, so Count - 1 is its index: adding to a collection
            ' of 3 items returns 3.
            Return Me.Count - 1
        End Function
        ''' <summary>
        ''' Creates a new item, adds it to the collection and returns a reference to the new item
        ''' </summary>
        ''' <remarks></remarks>
        Public Function AddNew() As API.ApplicationInfo.IArcPurgeHistory Implements API.ApplicationInfo.IArcPurgeHistories.AddNew
            ' The call goes through BindingList.AddNew so bound controls receive the add
            ' notification and can still cancel the pending item; the item is added to the
            ' collection, unlike CreateNew.
            Return CType(Me, BindingList(Of IBusinessObject)).AddNew()
        End Function

        ''' <summary>
        ''' Creates a new item of the collection and returns the reference without adding it to the collection
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function CreateNew() As API.ApplicationInfo.IArcPurgeHistory Implements API.ApplicationInfo.IArcPurgeHistories.CreateNew
            Dim NewItem As IBusinessObject = MyBase.BaseCreateNew()
            ' The item is flagged as new even though it is not in the collection; the caller
            ' decides whether to add it.
            NewItem.IsNewObjectFlag = True
            Return NewItem
        End Function

        ''' <summary>
        ''' Removes the specified item from the collection
        ''' </summary>
        ''' <param name="Item">Reference object to remove from the collection</param>
        ''' <remarks></remarks>
        Public Shadows Sub Remove(ByVal Item As API.ApplicationInfo.IArcPurgeHistory) Implements API.ApplicationInfo.IArcPurgeHistories.Remove
            MyBase.Remove(Item)
        End Sub

        ''' <summary>
        ''' KeyPosition 1 to 3 make ApplicationName, RunDate and ArchiveRunmodeCode the key, the
        ''' same three values the criteria Fill filters on.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()
            Dim Schema As ISchema
            Dim cProperty As CodePropertyInfo
            Dim sProperty As StringValuePropertyInfo
            Dim tProperty As DateValuePropertyInfo
            Dim lProperty As LongValuePropertyInfo

            Schema = New API.Core.Schema
            Schema.Name = _ListInterface.FullName
            Schema.ItemCaption = "Arc Purge History"
            Schema.TableName = "ARC_PURGE_HISTORY"
            Schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

            'APPLICATION_NAME
            sProperty = New StringValuePropertyInfo
            With sProperty
                .Name = "ApplicationName"
                .ColumnName = "APPLICATION_NAME"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Application Name"
                .Description = "Application Name"
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 1
                ' Application names are at most 12 characters and are stored in uppercase.
                .MaxLength = 12
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "APPLICATION_CODE"
            End With
            Schema.Add(sProperty)

            'RUN_DATE
            tProperty = New DateValuePropertyInfo
            With tProperty
                .Name = "RunDate"
                .ColumnName = "RUN_DATE"
                .Type = GetType(System.DateTime)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Run Date"
                .Description = "Run Date"
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 2
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "datetime"
            End With
            Schema.Add(tProperty)

            'ADDOPER
            sProperty = New StringValuePropertyInfo
            With sProperty
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Added By"
                .Description = "Added By"
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "USER_ID"
            End With
            Schema.Add(sProperty)

            'ADDDATE
            tProperty = New DateValuePropertyInfo
            With tProperty
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(System.DateTime)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Added On"
                .Description = "Added On"
                .IsValueType = True
                .IsRequired = True
                ' The default is taken once, when this schema is built, and carries no time of
                ' day.
                .DefaultValue = Date.Today.Date
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "datetime"
            End With
            Schema.Add(tProperty)

            'MODOPER
            sProperty = New StringValuePropertyInfo
            ' Unlike the added fields, ChangedBy and ChangedOn are not required, so a record that
            ' has never been changed can leave them empty.
            With sProperty
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Changed By"
                .Description = "Changed By"
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "USER_ID"
            End With
            Schema.Add(sProperty)

            'MODDATE
            tProperty = New DateValuePropertyInfo
            With tProperty
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(System.DateTime)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Changed On"
                .Description = "Changed On"
                .IsValueType = True
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "datetime"
            End With
            Schema.Add(tProperty)

            'CONCURRENCY_ID
            lProperty = New LongValuePropertyInfo
            With lProperty
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(System.Int64)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Concurrency Id"
                .Description = "Concurrency Id"
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = 0
                ' The concurrency id is limited to twelve digits either way, well inside the Int64
                ' range.
                .MinValue = -999999999999
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "CONCURRENCY_ID"
            End With
            Schema.Add(lProperty)

            'ARCHIVE_RUNMODE_CODE
            cProperty = New CodePropertyInfo
            With cProperty
                .Name = "ArchiveRunmodeCode"
                .ColumnName = "ARCHIVE_RUNMODE_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeProperty
                .Type = GetType(API.Core.AppCode)
                .Caption = "Archive Runmode"
                .Description = "Archive Runmode"
                .KeyPosition = 3
                .IsRequired = True
                .AccessModifier = AccessModifiers.ReadOnly
                ' Only codes of type ARCHIVE_RUNMODE are valid for the run mode.
                .Parameters.Add(New API.Core.CodeParameter("Type", "ARCHIVE_RUNMODE", False))
            End With
            Schema.Add(cProperty)

            ' Items created with this collection as container use this schema.
            Schemas.Add(Schema)
        End Sub

        ''' <summary>
        ''' Lets binding code get the item's descriptors from the collection type without an item;
        ''' the concrete item type is resolved at run time rather than fixed to ArcPurgeHistory.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
            Dim t As Type = [Global].App.GetAPITypeForInterface(GetType(API.ApplicationInfo.IArcPurgeHistory))
            ' FlattenHierarchy lets a shared PropertyDescriptors declared on a base class of the
            ' resolved type be found as well.
            Dim mi As MethodInfo = t.GetMethod("PropertyDescriptors", BindingFlags.Public Or BindingFlags.Static Or BindingFlags.FlattenHierarchy)
            If mi Is Nothing Then
                ' A resolved type without its own ordering falls back to the default descriptors
                ' for that type.
                Return ComponentModel.TypeDescriptor.GetProperties(t)
            Else
                Return mi.Invoke(Nothing, Nothing)
            End If
        End Function

    End Class

    ''' <summary>
    ''' Represents and contains the information about a Arc Purge History
    ''' </summary>
    <Serializable(), _
     Description("Arc Purge History")> _
    Public Class ArcPurgeHistory
        Inherits BusinessObject
        Implements API.ApplicationInfo.IArcPurgeHistory

#Region " Constructors "

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Create a new business object with the smae schema as the container object
        ''' </summary>
        ''' <param name="Container">The container object for this object</param>
        ''' <remarks>The new object inherits the schema references by the container object.  Changes made
        ''' to the schema affect only this object.</remarks>
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            ' No row is passed, so the object starts without loaded data.
            MyBase.New(Container, Nothing)
        End Sub

        ''' <summary>
        ''' Initialize a new business object with the smae schema as the container object.  This constructor
        ''' is also used by the list class to create a new item during a fill operation.
        ''' </summary>
        ''' <param name="Container">The container object for this object</param>
        ''' <param name="Row">Data row object to initialize the new object with</param>
        ''' <remarks>The new object inherits the schema references by the container object.  Changes made
        ''' to the schema affect only this object.</remarks>
        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        ''' <summary>
        ''' Initialize a new business object based on the designated schema provided when there is no container object to
        ''' reference.
        ''' </summary>
        ''' <param name="Schema">The object schema for this object</param>
        ''' <remarks>The reference to the schema is used unless the SetSchema method is called to initialize another
        '''schema or until another schema is set.</remarks>
        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub

        Public Sub New(info As Runtime.Serialization.SerializationInfo, context As Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub
#End Region

#Region " Properties "

        ' *****************************************************
        ' IBusinessObject implementation (required)
        ' *****************************************************

        Public Overrides ReadOnly Property ContainerType As Type
            Get
                ' Ties each item to the collection class that builds its schema.
                Return GetType(ArcPurgeHistories)
            End Get
        End Property

        <Description("Gets or sets the application name")> _
        Public Overridable Property ApplicationName As String Implements API.ApplicationInfo.IArcPurgeHistory.ApplicationName
            Get
                Return Getter("ApplicationName")
            End Get
            Set(value As String)
                Setter("ApplicationName", value)
            End Set
        End Property

        <Description("Gets or sets the run date")> _
        Public Overridable Property RunDate As Date Implements API.ApplicationInfo.IArcPurgeHistory.RunDate
            Get
                Return Getter("RunDate")
            End Get
            Set(value As Date)
                Setter("RunDate", value)
            End Set
        End Property

        <Description("Gets or sets the archive runmode code")> _
            Public Overridable Property ArchiveRunmodeCode As ICode Implements API.ApplicationInfo.IArcPurgeHistory.ArchiveRunmodeCode
            Get
                Return Getter("ArchiveRunmodeCode")
            End Get
            Set(value As ICode)
                Setter("ArchiveRunmodeCode", value)
            End Set
        End Property
        <Description("Gets or sets the string representation of the archive runmode")> _
        Public Property ArchiveRunmodeCodeString As String Implements API.ApplicationInfo.IArcPurgeHistory.ArchiveRunmodeCodeString
            Get
                ' Passing True returns the code's string form instead of the code object.
                Return Getter("ArchiveRunmodeCode", True)
            End Get
            Set(value As String)
                ' The code is looked up in the List of the code object the property holds now, so
                ' this setter needs ArchiveRunmodeCode to already return an object; the new code
                ' replaces it through the ArchiveRunmodeCode setter.
                ArchiveRunmodeCode = ArchiveRunmodeCode.List.Item(value).ToCodeObject
            End Set
        End Property

        <Description("Gets or sets the organization Id")> _
        Public Overridable ReadOnly Property AddedBy As String Implements API.ApplicationInfo.IArcPurgeHistory.AddedBy
            Get
                Return Getter("AddedBy")
            End Get
        End Property

        <Description("Gets or sets the end date")> _
        Public Overridable ReadOnly Property AddedOn As Date Implements API.ApplicationInfo.IArcPurgeHistory.AddedOn
            Get
                Return Getter("AddedOn")
            End Get
        End Property

        <Description("Gets or sets the add operator")> _
        Public Overridable ReadOnly Property ChangedBy As String Implements API.ApplicationInfo.IArcPurgeHistory.ChangedBy
            Get
                Return Getter("ChangedBy")
            End Get
        End Property

        <Description("Gets or sets the add date")> _
        Public Overridable ReadOnly Property ChangedOn As Date Implements API.ApplicationInfo.IArcPurgeHistory.ChangedOn
            Get
                Return Getter("ChangedOn")
            End Get
        End Property

        <Description("Gets or sets the Concurrency Id")> _
        Public Overridable ReadOnly Property ConcurrencyId As Long Implements API.ApplicationInfo.IArcPurgeHistory.ConcurrencyId
            Get
                Return Getter("ConcurrencyId")
            End Get
        End Property

#End Region

#Region " Methods "

        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
            Dim Descriptors As PropertyDescriptorCollection
            ' The bound is 7, so the array holds eight names; adding a property to the display
            ' order means raising it.
            Dim sProperties(7) As String
            Dim Attributes(0) As System.Attribute
            ' Only properties carrying BindableAttribute(True) are taken from the type cache.
            Attributes(0) = New BindableAttribute(True)
            sProperties(0) = "ApplicationName"
            sProperties(1) = "RunDate"
            sProperties(2) = "ArchiveRunmodeCode"
            sProperties(3) = "AddedBy"
            sProperties(4) = "AddedOn"
            sProperties(5) = "ChangedBy"
            sProperties(6) = "ChangedOn"
            sProperties(7) = "ConcurrencyId"

            Descriptors = [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(API.ApplicationInfo.IArcPurgeHistory)), Attributes)
            ' The descriptors come back in the order of the names above, which is the order bound
            ' controls show the columns in.
            Return Descriptors.Sort(sProperties)

        End Function


#End Region

    End Class

End Namespace
