' A bindable, serializable collection of application event column objects, mapped to the
' APP_EVENT_COLUMN table. InitializeClass names the list and resolves the concrete list and item
' types from their API interfaces. InitializeSchema then uses the list interface's name for the
' schema, so it depends on InitializeClass having run first. The schema maps each item property to
' its column, and Subsystem, EventCode and ColumnKey form key positions 1 to 3. Fill loads rows by
' that key through the shared Filter. The typed Add, AddNew, CreateNew and Remove methods forward
' to the base collection with casts to and from the item interface.
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace ApplicationInfo

    <Serializable()> _
    <ComponentModel.Description("A collection of ApplicationEventColumn objects.")> _
    <ComponentModel.ListBindable(True)> _
    <ComponentModel.Bindable(True)> _
    Public Class ApplicationEventColumns
        Inherits BusinessObjectCollection
        Implements API.ApplicationInfo.IApplicationEventColumns


#Region "Constructors"

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.new(OrgId, OrgUnitId)
        End Sub

        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region

#Region "Overrides"

        ''' <summary>
        ''' Keeps a name that was already passed in (for example by the Name and ParentObject
        ''' constructor) and falls back to the class name only when it is empty.
        ''' </summary>
        Protected Overrides Sub InitializeClass()
            If Me.Name.Length = 0 Then Me.Name = "ApplicationEventColumns"
            Me.CALNENIXNamespace = Enumerations.NamespaceEnum.ApplicationInfo

            _ListInterface = GetType(API.ApplicationInfo.IApplicationEventColumns)
            ' The concrete type comes from the interface through App, so the registered
            ' implementation may be a type other than this class.
            _ListType = App.GetAPITypeForInterface(_ListInterface)

            _ItemInterface = GetType(API.ApplicationInfo.IApplicationEventColumn)
            _ItemType = App.GetAPITypeForInterface(_ItemInterface)
        End Sub

#End Region

#Region "List-Specific Methods"

        Default Public ReadOnly Property Item(nIndex As Integer) As API.ApplicationInfo.IApplicationEventColumn Implements API.ApplicationInfo.IApplicationEventColumns.Item
            Get
                ' Out-of-range indexes return Nothing instead of throwing: with three items,
                ' indexes 0 to 2 return items, while -1 or 3 return Nothing.
                If nIndex >= 0 And nIndex < Me.Items.Count Then
                    Return CType(MyBase.Item(nIndex), API.ApplicationInfo.IApplicationEventColumn)
                End If
                Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' The parameters take the key order Subsystem, EventCode, ColumnKey, matching key
        ''' positions 1, 2 and 3 in the schema.
        ''' </summary>
        Public Overridable Overloads Sub Fill(ByVal Subsystem As String, ByVal EventCode As String, ByVal ColumnKey As String) Implements API.ApplicationInfo.IApplicationEventColumns.Fill
            ' Clears earlier criteria first, so only these three key values constrain the load
            ' done by the base Fill.
            Filter.Reset()
            Filter.Add("EventCode", EventCode)
            Filter.Add("ColumnKey", ColumnKey)
            Filter.Add("Subsystem", Subsystem)
            Fill()
        End Sub

        Public Function Add(ByVal Item As API.ApplicationInfo.IApplicationEventColumn) As Integer Implements API.ApplicationInfo.IApplicationEventColumns.Add
            MyBase.Add(CType(Item, IBusinessObject))
            ' Reports the item's index as the last position: after adding to a list of two, this
            ' returns 2.
            Return Me.Count - 1
        End Function

        ''' <summary>
        ''' Shadows hides the base AddNew only for callers that hold this type, and casts the base
        ''' result to the item interface.
        ''' </summary>
        Public Shadows Function AddNew() As API.ApplicationInfo.IApplicationEventColumn Implements API.ApplicationInfo.IApplicationEventColumns.AddNew
            Return CType(MyBase.AddNew(), API.ApplicationInfo.IApplicationEventColumn)
        End Function

        Public Shadows Function CreateNew() As API.ApplicationInfo.IApplicationEventColumn Implements API.ApplicationInfo.IApplicationEventColumns.CreateNew
            Dim Item As IBusinessObject
            Item = MyBase.BaseCreateNew()
            ' Marks the object as new; this method does not itself add it to the list.
            Item.IsNewObjectFlag = True
            Return CType(Item, API.ApplicationInfo.IApplicationEventColumn)
        End Function

        ''' <summary>
        ''' Callers holding a base-typed reference still reach the base Remove, because Shadows does
        ''' not override it.
        ''' </summary>
        Public Shadows Sub Remove(ByVal Item As API.ApplicationInfo.IApplicationEventColumn) Implements API.ApplicationInfo.IApplicationEventColumns.Remove
            MyBase.Remove(CType(Item, IBusinessObject))
        End Sub

#End Region

#Region "Schema"

        ''' <summary>
        ''' Builds the one schema for this collection and registers it in Schemas at the end.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()

            Dim Schema As ISchema = New Schema
            ' Relies on _ListInterface, which InitializeClass sets.
            Schema.Name = _ListInterface.FullName
            Schema.ItemCaption = "Application Event Column"
            Schema.TableName = "APP_EVENT_COLUMN"
            Schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

            Dim prop As CodePropertyInfo
            Dim valAddOper As StringValuePropertyInfo
            Dim valAddDate As DateValuePropertyInfo
            Dim valEvent As StringValuePropertyInfo

            ' valEvent gets a fresh instance before each With block, so each Schema.Add receives
            ' its own property info rather than the same object changed again.
            valEvent = New StringValuePropertyInfo()
            With valEvent
                .Name = "ColumnKey"
                .ColumnName = "COLUMN_KEY"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.TypeValue
                .Caption = "Column Key"
                .Description = "This value property displays the column key."
                .IsValueType = True
                .IsRequired = True
                ' Third part of the composite key; Subsystem is 1 and EventCode is 2.
                .KeyPosition = 3
                .MaxLength = 40
                .AccessModifier = AccessModifiers.Shared
                .TypeRef = "varchar"
            End With
            Schema.Add(valEvent)

            valEvent = New StringValuePropertyInfo()
            With valEvent
                .Name = "TableName"
                .ColumnName = "TABLE_NAME"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.TypeValue
                .Caption = "Table Name"
                .Description = "This value property displays the table name."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 30
                .AccessModifier = AccessModifiers.Shared
                .TypeRef = "TABLE_VIEW_NAME"
            End With
            Schema.Add(valEvent)

            valEvent = New StringValuePropertyInfo()
            With valEvent
                .Name = "ColumnName"
                .ColumnName = "COLUMN_NAME"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.TypeValue
                .Caption = "Column Name"
                .Description = "This value property displays the column name."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 30
                .AccessModifier = AccessModifiers.Shared
                .TypeRef = "TABLE_VIEW_NAME"
            End With
            Schema.Add(valEvent)

            ' TestData is the only string property here that is not marked IsRequired.
            valEvent = New StringValuePropertyInfo()
            With valEvent
                .Name = "TestData"
                .ColumnName = "TEST_DATA"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.TypeValue
                .Caption = "Test Data"
                .Description = "This value property displays any test data."
                .IsValueType = True
                .MaxLength = 50
                .AccessModifier = AccessModifiers.Shared
                .TypeRef = "COLUMN_TEST_DATA"
            End With
            Schema.Add(valEvent)

            valAddOper = New StringValuePropertyInfo()
            With valAddOper
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.TypeValue
                .Caption = "Added by"
                .Description = "This value property displays the name of the person who added the record."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 20
                ' Added-by values are capped at 20 characters and carry an uppercase
                ' capitalization rule.
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.Shared
                .TypeRef = "USER_ID"
            End With
            Schema.Add(valAddOper)

            ' AddedOn is not marked required, unlike AddedBy.
            valAddDate = New DateValuePropertyInfo()
            With valAddDate
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(DateTime)
                .PropertyType = PropertyTypeEnum.TypeValue
                .Caption = "Added on"
                .Description = "This value property displays the date the record was added."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Shared
                .TypeRef = "datetime"
            End With
            Schema.Add(valAddDate)

            prop = New CodePropertyInfo()
            With prop
                .Name = "EventCode"
                .ColumnName = "EVENT_CODE"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.CodeValue
                .Type = GetType(AppCode)
                .Caption = "Event"
                .Description = "This code property displays the Event code."
                .KeyPosition = 2
                .IsRequired = True
                .AccessModifier = AccessModifiers.Shared
                ' Gives the AppCode type a "Type" parameter with the value EVENT.
                .Parameters.Add(New CodeParameter("Type", "EVENT", False))
            End With
            Schema.Add(prop)

            prop = New CodePropertyInfo()
            With prop
                .Name = "Subsystem"
                .ColumnName = "SUBSYSTEM"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.CodeValue
                .Type = GetType(AppSubsystem)
                .Caption = "Subsystem"
                .Description = "This code property displays the Subsystem."
                ' First key part; it has no code parameters, unlike EventCode.
                .KeyPosition = 1
                .IsRequired = True
                .AccessModifier = AccessModifiers.Shared
            End With
            Schema.Add(prop)

            Me.Schemas.Add(Schema)

        End Sub

#End Region

#Region "Static Property Descriptor"
        ''' <summary>
        ''' Resolves the registered item type and asks it for its descriptors, so binding metadata
        ''' follows whichever implementation App returns.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection
            Dim t As Type
            Dim m As System.Reflection.MethodInfo

            t = Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.ApplicationInfo.IApplicationEventColumn))
            ' FlattenHierarchy lets a public static PropertyDescriptors that is declared on a base
            ' of the resolved type also be found.
            m = t.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)

            If m Is Nothing Then
                ' With no such method, falls back to every property that TypeDescriptor reports
                ' for the type, unsorted and unfiltered.
                Return System.ComponentModel.TypeDescriptor.GetProperties(t)
            Else
                ' The method is static and takes no arguments, so both the target and the argument
                ' list are Nothing.
                Return CType(m.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
            End If
        End Function
#End Region

    End Class

End Namespace
