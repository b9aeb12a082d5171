' Holds a list of application parameter records and describes how they map to the APP_PARAMETER
' table. InitializeClass names the collection and resolves the concrete list and item types from
' their interfaces. InitializeSchema then builds the column mapping; its Schema.Name reads the
' list interface set in InitializeClass, so InitializeClass must run first. Fill(Subsystem,
' ParameterName) narrows the base filter to the two key columns and loads through the base Fill.
' Add, AddNew, CreateNew, Remove and the bounds-checked Item wrap base members with typed
' signatures. PropertyDescriptors delegates to the item type's own Shared method when one exists.
Imports CALNENIX.API.Core
Imports CALNENIX.API.ApplicationInfo


Namespace ApplicationInfo

    ''' <summary> A collection of ApplicationParameter objects.</summary>
    <Serializable(), System.ComponentModel.Description("A collection of ApplicationParameter objects."), System.ComponentModel.ListBindable(True), System.ComponentModel.Bindable(True)>
    Public Class ApplicationParameters

        Inherits BusinessObjectCollection
        Implements IApplicationParameters

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        Protected Overrides Sub InitializeClass()
            ' A Name that is already set is kept; only an empty Name gets the default
            ' "ApplicationParameters".
            If Me.Name.Length = 0 Then
                Me.Name = "ApplicationParameters"
            End If

            Me.CALNENIXNamespace = Enumerations.NamespaceEnum.ApplicationInfo

            ' The interface types are fixed here, while the concrete list and item types come from
            ' App's mapping for each interface rather than being named directly.
            Me._ListInterface = GetType(IApplicationParameters)
            Me._ListType = App.GetAPITypeForInterface(Me._ListInterface)

            Me._ItemInterface = GetType(IApplicationParameter)
            Me._ItemType = App.GetAPITypeForInterface(Me._ItemInterface)
        End Sub

        ''' <summary> Returns item
        ''' </summary>
        Public ReadOnly Property Item(ByVal nIndex As Integer) As IApplicationParameter Implements IApplicationParameters.item
            Get
                ' An out-of-range index returns Nothing instead of throwing. With 3 items, for
                ' example, index 3 or -1 gives Nothing. And evaluates both comparisons, which does
                ' no harm here.
                If nIndex >= 0 And nIndex < Me.Items.Count Then
                    Return DirectCast(MyBase.Item(nIndex), IApplicationParameter)
                Else
                    Return Nothing
                End If
            End Get
        End Property


        ''' <summary> Fills collection with APPLICATION_PARAMETERS records.</summary>
        ''' <param name="Subsystem">Subsystem.</param>
        ''' <param name="ParameterName">Parameter name.</param>
        Public Overridable Overloads Sub Fill(ByVal Subsystem As String, ByVal ParameterName As String) Implements IApplicationParameters.Fill
            ' Resetting first keeps conditions from an earlier query out of this one.
            Me.Filter.reset()
            ' ParameterName and Subsystem are the two key columns declared in InitializeSchema, at
            ' positions 2 and 1.
            Me.Filter.add("ParameterName", ParameterName)
            Me.Filter.add("Subsystem", Subsystem)
            ' The parameterless base Fill performs the load using the filter just built.
            Me.Fill()
        End Sub
        ''' <summary> Adds IApplicationParameter to collection</summary>
        ''' <param name="Item">IApplicationParameter to add</param>
        Public Overloads Function Add(ByVal Item As IApplicationParameter) As Integer Implements IApplicationParameters.Add
            MyBase.Add(Item)
            ' Reports the last position after the base Add. Adding to an empty collection returns
            ' 0, and adding to one of 4 items returns 4.
            Return Me.Count - 1
        End Function

        ''' <summary> Adds New IApplicationParameter to collection</summary>
        Public Overloads Function AddNew() As IApplicationParameter Implements IApplicationParameters.AddNew
            ' Unlike CreateNew, this goes through the base AddNew, which places the new item in
            ' the collection.
            Return MyBase.AddNew
        End Function

        ''' <summary> Creates New IApplicationParameter (does not add to collection)</summary>
        Public Overloads Function CreateNew() As IApplicationParameter Implements IApplicationParameters.CreateNew
            Dim Item As IBusinessObject = MyBase.BaseCreateNew
            ' BaseCreateNew builds an item without adding it; the flag is set before returning, so
            ' callers receive the item already marked as new.
            Item.IsNewObjectFlag = True
            Return DirectCast(Item, IApplicationParameter)
        End Function

        ''' <summary> Removes IApplicationParameter from collection (does not delete)</summary>
        Public Overloads Sub Remove(ByVal Item As IApplicationParameter) Implements IApplicationParameters.Remove
            MyBase.Remove(Item)
        End Sub

        ''' <summary> Intializes Schema information</summary>
        Protected Overrides Sub InitializeSchema()
            ' Schema.Name uses _ListInterface, which InitializeClass assigns. If this method ran
            ' before InitializeClass, FullName would be read from Nothing and raise
            ' NullReferenceException.
            Dim Schema As ISchema = New Schema
            Schema.Name = Me._ListInterface.FullName
            Schema.ItemCaption = "Application Parameter"
            ' Items map to the APP_PARAMETER table, treated as a plain table object.
            Schema.TableName = "APP_PARAMETER"
            Schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

            Dim prop As StringValuePropertyInfo
            prop = New StringValuePropertyInfo
            With prop
                .Name = "ParameterName"
                .ColumnName = "PARAMETER_NAME"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Parameter Name"
                .Description = "This value property displays the parameter name."
                .IsValueType = True
                .IsRequired = True
                ' KeyPosition 2 makes ParameterName the second part of the key after Subsystem at
                ' position 1. Values are limited to 40 characters, use the uppercase
                ' capitalization rule, and are required.
                .KeyPosition = 2
                .MaxLength = 40
                .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
                .AccessModifier = Enumerations.AccessModifiers.ReadWrite
                .TypeRef = "varchar"
                .IsAvailableforAdvancedSearch = True
            End With
            Schema.Add(prop)

            prop = New StringValuePropertyInfo
            With prop
                .Name = "ParameterValue"
                .ColumnName = "PARAMETER_VALUE"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Parameter Value"
                .Description = "This value property displays the parameter value."
                .IsValueType = True
                ' ParameterValue is required, but unlike the other text columns here it sets no
                ' MaxLength.
                .IsRequired = True
                .AccessModifier = Enumerations.AccessModifiers.ReadWrite
                .TypeRef = "varchar"
                .IsAvailableforAdvancedSearch = True
            End With
            Schema.Add(prop)

            prop = New StringValuePropertyInfo
            With prop
                .Name = "Description"
                .ColumnName = "DESCRIPTION"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Description"
                .Description = "This value property displays the description."
                .IsValueType = True
                ' Description is required and limited to 255 characters.
                .IsRequired = True
                .MaxLength = 255
                .AccessModifier = Enumerations.AccessModifiers.ReadWrite
                .TypeRef = "LONG_DESCRIPTION"
            End With
            Schema.Add(prop)

            prop = New StringValuePropertyInfo
            With prop
                .Name = "Comments"
                .ColumnName = "COMMENTS"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Comments"
                .Description = "This value property displays any comments."
                .IsValueType = True
                ' Comments is optional and allows up to 2000 characters; ChangedBy is the only
                ' other text column not marked required.
                .MaxLength = 2000
                .AccessModifier = Enumerations.AccessModifiers.ReadWrite
                .TypeRef = "COMMENTS_LONG"
                .IsAvailableforAdvancedSearch = True
            End With
            Schema.Add(prop)

            prop = New StringValuePropertyInfo
            With prop
                .Name = "AddedBy"
                ' The audit properties map to ADDOPER, ADDDATE, MODOPER and MODDATE. Of these,
                ' only AddedBy is required, and both user columns hold at most 20 uppercase
                ' characters.
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Added by"
                .Description = "This value property displays the name of the person who added the record."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 20
                .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
                .AccessModifier = Enumerations.AccessModifiers.ReadWrite
                .TypeRef = "USER_ID"
            End With
            Schema.Add(prop)

            Dim dateProp As DateValuePropertyInfo
            dateProp = New DateValuePropertyInfo
            With dateProp
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(DateTime)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Added on"
                .Description = "This value property displays the date the record was added."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.ReadWrite
                .TypeRef = "datetime"
            End With
            Schema.Add(dateProp)

            prop = New StringValuePropertyInfo
            With prop
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Modified by"
                .Description = "This value property displays the name of the person who last modified the record."
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
                .AccessModifier = Enumerations.AccessModifiers.ReadWrite
                .TypeRef = "USER_ID"
            End With
            Schema.Add(prop)

            dateProp = New DateValuePropertyInfo
            With dateProp
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(DateTime)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Modified on"
                .Description = "This value property displays the date the record was last modified."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.ReadWrite
                .TypeRef = "datetime"
            End With
            Schema.Add(dateProp)

            Dim longProp As LongValuePropertyInfo
            longProp = New LongValuePropertyInfo
            With longProp
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(Long)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Concurrency ID"
                .Description = "This value property displays the concurrency ID."
                .IsValueType = True
                ' ConcurrencyId is limited to the range 0 through 999999999999.
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = Enumerations.AccessModifiers.ReadWrite
                .TypeRef = "CONCURRENCY_ID"
            End With
            Schema.Add(longProp)

            Dim cProp As CodePropertyInfo = New CodePropertyInfo()
            With cProp
                .Name = "Subsystem"
                .ColumnName = "Subsystem"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.Code
                ' Subsystem is a code property whose values come from the AppSubsystem code type.
                ' It is required, it is key position 1, and its column name is the same as its
                ' property name.
                .Type = GetType(AppSubsystem)
                .Caption = "Subsystem"
                .Description = "This code property displays the subsystem."
                .KeyPosition = 1
                .IsRequired = True
                .AccessModifier = Enumerations.AccessModifiers.ReadWrite
            End With
            Schema.Add(cProp)

            ' Adds the completed schema to the collection's schemas list, after all ten property
            ' definitions have been added to it.
            schemas.add(Schema)
        End Sub


        Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            Dim t As Type = App.GetAPITypeForInterface(GetType(IApplicationParameter))
            ' Searches the concrete item type for a public Shared PropertyDescriptors method;
            ' FlattenHierarchy lets the search also find such a method declared on a base class.
            Dim functionInfo As System.Reflection.MethodInfo = t.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
            ' If no such method exists, this falls back to TypeDescriptor's full property list for
            ' the type, with no Bindable filter and no fixed order applied here.
            If functionInfo Is Nothing Then Return System.ComponentModel.TypeDescriptor.GetProperties(t)
            ' Invoke with a Nothing target and Nothing arguments calls the Shared method with no
            ' parameters. The result must be a PropertyDescriptorCollection, or DirectCast throws.
            Return DirectCast(functionInfo.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
        End Function

    End Class
End Namespace
