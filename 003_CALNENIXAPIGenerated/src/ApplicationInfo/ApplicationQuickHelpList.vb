' Holds ApplicationQuickHelp records as a bindable collection that maps to the APP_QUICK_HELP
' table. InitializeClass resolves the list and item interfaces to their concrete API types.
' InitializeSchema then names the schema after the list interface and describes ten columns, three
' of which form the key that Fill(Application, RegionName, Language) filters on before running the
' base load. Add, AddNew, CreateNew and Remove are typed versions of the base collection
' operations, and the indexer returns Nothing instead of throwing for positions outside the list.
' The shared PropertyDescriptors defers to the item type's own descriptor method when that type
' has one.
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace ApplicationInfo

    ''' <summary>
    ''' ListBindable and Bindable tell component-model designers that this list can serve as a data
    ''' source.
    ''' </summary>
    <Serializable()> <System.ComponentModel.Description("A collection of ApplicationQuickHelp objects.")> <System.ComponentModel.ListBindable(True)>
    <System.ComponentModel.Bindable(True)>
    Public Class ApplicationQuickHelpList
        Inherits CALNENIX.API.Core.BusinessObjectCollection
        Implements CALNENIX.API.ApplicationInfo.IApplicationQuickHelpList


        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Passes the organization and unit ids to the base unchanged.
        ''' </summary>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

#Region " Initialization "

        Protected Overrides Sub InitializeClass()
            ' A name that is already set is kept, and the class name is used only when Name is
            ' empty. Reading Name.Length requires Name not to be Nothing.
            If Name.Length = 0 Then
                Name = "ApplicationQuickHelpList"
            End If

            Me.CALNENIXNamespace = NamespaceEnum.ApplicationInfo

            ' Each interface is assigned before it is resolved, because GetAPITypeForInterface
            ' reads the field set just above it. InitializeSchema also depends on _ListInterface
            ' being set.
            _ListInterface = GetType(IApplicationQuickHelpList)
            _ListType = App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(IApplicationQuickHelp)
            _ItemType = App.GetAPITypeForInterface(_ItemInterface)
        End Sub

        Default Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.ApplicationInfo.IApplicationQuickHelp Implements CALNENIX.API.ApplicationInfo.IApplicationQuickHelpList.Item
            Get
                ' Any index outside 0..Count-1 gives Nothing: with three items, both -1 and 3
                ' return Nothing. And evaluates both comparisons, which does no harm here because
                ' neither has side effects.
                If nIndex >= 0 And nIndex < Items.Count Then
                    Return MyBase.Item(nIndex)
                End If
                Return Nothing
            End Get
        End Property

        Public Overridable Overloads Sub Fill(Application As String, ByVal RegionName As String, ByVal Language As String)
            ' Reset runs first so that criteria from an earlier call do not combine with these
            ' three. The three names are the schema's key positions 1 to 3.
            Filter.Reset()
            Filter.Add("Application", Application)
            Filter.Add("RegionName", RegionName)
            Filter.Add("Language", Language)
            ' The parameterless Fill from the base does the actual load, using the filter built
            ' above.
            Fill()
        End Sub

#End Region

#Region "Add / CreateNew / Remove"


        Public Overloads Function Add(ByVal Item As CALNENIX.API.ApplicationInfo.IApplicationQuickHelp) As Integer _
                    Implements CALNENIX.API.ApplicationInfo.IApplicationQuickHelpList.Add
            MyBase.add(Item)
            ' Reports the new item's position as Count - 1, the last slot, so the first item added
            ' to an empty list gets 0. This relies on the base appending at the end.
            Return Count - 1
        End Function

        Public Overloads Function AddNew() As CALNENIX.API.ApplicationInfo.IApplicationQuickHelp _
                    Implements CALNENIX.API.ApplicationInfo.IApplicationQuickHelpList.AddNew
            ' The cast reaches BindingList's own AddNew, which raises AddingNew and appends the
            ' new item. An unqualified AddNew() call here would bind to this overload and recurse
            ' without end.
            Return CType(Me, System.ComponentModel.BindingList(Of CALNENIX.API.Core.IBusinessObject)).AddNew()
        End Function

        Public Overloads Function CreateNew() As CALNENIX.API.ApplicationInfo.IApplicationQuickHelp _
                    Implements CALNENIX.API.ApplicationInfo.IApplicationQuickHelpList.CreateNew
            ' Gets a fresh item from the base factory, and the next line flags it as new before it
            ' is returned.
            Dim iObj As CALNENIX.API.Core.IBusinessObject = MyBase.BaseCreateNew()
            iObj.IsNewObjectFlag = True
            Return iObj
        End Function

        Public Overloads Sub Remove(ByVal Item As CALNENIX.API.ApplicationInfo.IApplicationQuickHelp) _
                    Implements CALNENIX.API.ApplicationInfo.IApplicationQuickHelpList.Remove
            MyBase.Remove(Item)
        End Sub

#End Region

#Region "Schema"

        ''' <summary>
        ''' Builds the one schema this list uses: the table name and caption, plus one property-info
        ''' object per column that sets its property name, column, type, caption, length and key
        ''' position. The finished schema is registered through Schemas.Add at the end.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()

            Dim oSchema As ISchema = New Schema()
            ' The schema is named after the list interface's full name, so _ListInterface must
            ' already be set, as InitializeClass does.
            oSchema.Name = _ListInterface.FullName()
            oSchema.ItemCaption = "Application Quick Help"
            oSchema.TableName = "APP_QUICK_HELP"
            oSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

            Dim ro0 As StringValuePropertyInfo = New StringValuePropertyInfo
            With ro0
                .Name = "Application"
                .ColumnName = "APPLICATION"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Application"
                .Description = "This value property displays the application."
                .IsValueType = True
                .IsRequired = True
                ' KeyPosition 1 to 3 on Application, RegionName and Language makes these three
                ' columns the composite key, the same three values that Fill filters on.
                .KeyPosition = 1
                .MaxLength = 12
                ' UpperNoSpaces is set on the three key columns and on both user-id columns, but
                ' not on RegionDescription or HelpText.
                .Capitalization = CapitalizationRuleEnum.UpperNoSpaces
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "APPLICATION_CODE"
            End With
            oSchema.Add(ro0)

            Dim ro1 As StringValuePropertyInfo = New StringValuePropertyInfo
            With ro1
                .Name = "RegionName"
                .ColumnName = "REGION_NAME"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Region"
                .Description = "This value property displays the region name."
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 2
                .MaxLength = 40
                .Capitalization = CapitalizationRuleEnum.UpperNoSpaces
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "FORM_NAME"
            End With
            oSchema.Add(ro1)

            Dim ro2 As StringValuePropertyInfo = New StringValuePropertyInfo
            With ro2
                .Name = "Language"
                .ColumnName = "LANGUAGE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Language"
                .Description = "This value property displays the language."
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 3
                .MaxLength = 6
                .Capitalization = CapitalizationRuleEnum.UpperNoSpaces
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "LANGUAGE_CODE"
            End With
            oSchema.Add(ro2)

            Dim ro3 As StringValuePropertyInfo = New StringValuePropertyInfo
            With ro3
                .Name = "RegionDescription"
                .ColumnName = "REGION_DESCRIPTION"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Description"
                .Description = "This value property displays the region description."
                .IsValueType = True
                .IsRequired = True
                ' RegionDescription is required but is not part of the key, and it allows up to 50
                ' characters.
                .MaxLength = 50
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "MEDIUM_DESCRIPTION"
            End With
            oSchema.Add(ro3)

            Dim ro4 As StringValuePropertyInfo = New StringValuePropertyInfo
            With ro4
                .Name = "HelpText"
                .ColumnName = "HELP_TEXT"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Help Text"
                .Description = "This value property displays the help text."
                .IsValueType = True
                ' HelpText sets no IsRequired, unlike the key and description columns, and allows
                ' up to 2000 characters.
                .MaxLength = 2000
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "COMMENTS_LONG"
            End With
            oSchema.Add(ro4)

            Dim ro5 As StringValuePropertyInfo = New StringValuePropertyInfo
            With ro5
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Added by"
                .Description = "This value property displays the name of the person who added the record."
                .IsValueType = True
                ' AddedBy is required, while ChangedBy further down is not, though both allow 20
                ' characters.
                .IsRequired = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.UpperNoSpaces
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "USER_ID"
            End With
            oSchema.Add(ro5)

            ' The two date columns use DateValuePropertyInfo with no MaxLength, and neither is
            ' marked required.
            Dim ro6 As DateValuePropertyInfo = New DateValuePropertyInfo
            With ro6
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Added on"
                .Description = "This value property displays the date the record was added."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            oSchema.Add(ro6)

            Dim ro7 As StringValuePropertyInfo = New StringValuePropertyInfo
            With ro7
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Modified by"
                .Description = "This value property displays the name of the person who last modified the record."
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.UpperNoSpaces
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "USER_ID"
            End With
            oSchema.Add(ro7)

            Dim ro8 As DateValuePropertyInfo = New DateValuePropertyInfo
            With ro8
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Modified on"
                .Description = "This value property displays the date the record was last modified."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            oSchema.Add(ro8)

            Dim ro9 As LongValuePropertyInfo = New LongValuePropertyInfo
            With ro9
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Concurrency ID"
                .Description = "This value property displays the concurrency ID."
                .IsValueType = True
                ' The concurrency value is limited to 0 through 999,999,999,999, twelve digits,
                ' which fits well within Long.
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "CONCURRENCY_ID"
            End With
            oSchema.Add(ro9)

            ' Adds the schema to Schemas only after all ten columns are in place.
            Schemas.Add(oSchema)
        End Sub

#End Region

#Region " Property Decriptors "

        ''' <summary>
        ''' Looks up the concrete item type for IApplicationQuickHelp and returns that type's own
        ''' descriptor list when one is defined.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            Dim t As Type = App.GetAPITypeForInterface(GetType(IApplicationQuickHelp))
            ' Static and Public select shared public methods, and FlattenHierarchy also finds one
            ' declared on a base class of the item type.
            Dim mi As System.Reflection.MethodInfo = t.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or
                                                                                 System.Reflection.BindingFlags.Public Or
                                                                                 System.Reflection.BindingFlags.FlattenHierarchy)
            If (mi Is Nothing) Then
                ' When no such method exists, the fallback is the type's full property set from
                ' TypeDescriptor, unfiltered and unsorted.
                Return System.ComponentModel.TypeDescriptor.GetProperties(t)
            End If

            ' Invokes the shared method with no target and no arguments and casts the result. The
            ' method found must take no parameters, or Invoke throws.
            Return CType(mi.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
        End Function

#End Region

    End Class

End Namespace
