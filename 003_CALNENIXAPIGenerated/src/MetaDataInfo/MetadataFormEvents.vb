' Holds a list of form-event metadata items and describes how they map onto the META_FORM_EVENT
' table. InitializeClass fixes the collection's name and namespace, along with the list and item
' types that App resolves from the two interfaces. InitializeSchema then builds a single schema
' mapping each item property to a column, with FormName, ParentForm, FormeventCode and
' SubmittedFlag as key positions 1 to 4. Fill sets a filter on those four properties before
' loading. Item, Add, AddNew, CreateNew and Remove work on the base collection and cast results to
' IMetadataFormEvent.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports CALNENIX.API.MetaDataInfo

Namespace MetaDataInfo

    <Serializable>
    <ListBindable(True), Bindable(True), Description("A collection of MetadataFormEvent objects.")>
    Public Class MetadataFormEvents
        Inherits BusinessObjectCollection
        Implements IMetadataFormEvents

        ''' <summary>
        ''' Leaves all setup to the base class's parameterless constructor, which Visual Basic calls
        ''' implicitly.
        ''' </summary>
        Public Sub New()

        End Sub

        Public Sub New(OrgId As String, OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        Public Sub New(Name As String, ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        Public Sub New(info As SerializationInfo, context As StreamingContext)
            MyBase.New(info, context)
        End Sub

        Protected Overrides Sub InitializeClass()
            ' Only an empty Name is replaced, so a name already given, for example through the
            ' Name and ParentObject constructor, is kept.
            If Name.Length = 0 Then Name = "MetadataFormEvents"
            CALNENIXNamespace = NamespaceEnum.MetaDataInfo
            _ListInterface = GetType(IMetadataFormEvents)
            ' The concrete list and item types are looked up through App rather than fixed here,
            ' so the collection uses whatever classes App maps to these interfaces.
            _ListType = App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(IMetadataFormEvent)
            _ItemType = App.GetAPITypeForInterface(_ItemInterface)
        End Sub

        ''' <summary>
        ''' Returns the item at the specified index or null if no such index exists.
        ''' </summary>
        Public Shadows ReadOnly Property Item(nIndex As Integer) As IMetadataFormEvent
            Get
                ' Out-of-range indexes return Nothing instead of throwing: with 3 items, indexes 0
                ' to 2 return items, while -1 or 3 return Nothing.
                If nIndex >= 0 And nIndex < Items.Count Then
                    Return DirectCast(MyBase.Item(nIndex), IMetadataFormEvent)
                Else
                    Return Nothing
                End If

            End Get
        End Property

        ''' <summary>
        ''' Fill the collection with MetadataFormEvent objects.
        ''' </summary>
        Public Overridable Overloads Sub Fill(FormName As String, ParentForm As String, FormeventCode As String, SubmittedFlag As Boolean) Implements IMetadataFormEvents.Fill
            ' Reset comes first so criteria from an earlier Fill are not combined with these four.
            Filter.Reset()
            ' The four filter names match the properties given KeyPosition 1 to 4 in
            ' InitializeSchema.
            Filter.Add("FormName", FormName)
            Filter.Add("ParentForm", ParentForm)
            Filter.Add("FormeventCode", FormeventCode)
            Filter.Add("SubmittedFlag", SubmittedFlag)
            ' The parameterless Fill overload runs only after the filter is in place.
            Fill()
        End Sub


        Public Function Add(Item As IMetadataFormEvent) As Integer Implements IMetadataFormEvents.Add
            MyBase.Add(Item)
            ' Reports the last slot as the new item's index: after adding to a list of 3, Count is
            ' 4 and 3 is returned.
            Return Count - 1
        End Function

        Public Shadows Function AddNew() As IMetadataFormEvent Implements IMetadataFormEvents.AddNew
            Return DirectCast(MyBase.AddNew(), IMetadataFormEvent)
        End Function

        Public Function CreateNew() As IMetadataFormEvent Implements IMetadataFormEvents.CreateNew
            Dim obj As IBusinessObject
            obj = BaseCreateNew()
            ' Unlike AddNew, which returns the base result unchanged, CreateNew sets the
            ' new-object flag itself before returning.
            obj.IsNewObjectFlag = True
            Return DirectCast(obj, IMetadataFormEvent)
        End Function

        Public Shadows Sub Remove(Item As IMetadataFormEvent) Implements IMetadataFormEvents.Remove
            MyBase.Remove(Item)
        End Sub

        ''' <summary>
        ''' Builds the one schema for the item; its Name values are the same strings
        ''' MetadataFormEvent passes to Getter and Setter and lists in PropertyDescriptors.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()

            Dim pi As StringValuePropertyInfo
            Dim schema As ISchema

            schema = New Schema
            ' The schema is named after the list interface's full name and tied to the
            ' META_FORM_EVENT table.
            schema.Name = _ListInterface.FullName
            schema.ItemCaption = "Metadata Form Event"
            schema.TableName = "META_FORM_EVENT"
            schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

            ' Each property info is created anew, filled in a With block and then added, so
            ' reusing the pi variable does not overwrite an entry already added.
            pi = New StringValuePropertyInfo
            With pi
                .Name = "FormName"
                .ColumnName = "FORM_NAME"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Form Name"
                .Description = "This value property displays the name of the form."
                .IsValueType = True
                .IsRequired = True
                ' Key positions 1 to 4 go to FormName, ParentForm, FormeventCode and
                ' SubmittedFlag; no other property gets one.
                .KeyPosition = 1
                ' FormName and ParentForm both allow 40 characters and are set to upper case.
                .MaxLength = 40
                .Capitalization = CapitalizationRuleEnum.UpperCase
                .AccessModifier = AccessModifiers.Private
                .TypeRef = "APPLICATION_CODE"
            End With
            schema.Add(pi)

            pi = New StringValuePropertyInfo
            With pi
                .Name = "ParentForm"
                .ColumnName = "PARENT_FORM"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Parent Form"
                .Description = "This value property displays the parent form."
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 2
                .MaxLength = 40
                .Capitalization = CapitalizationRuleEnum.UpperCase
                .AccessModifier = AccessModifiers.Private
                .TypeRef = "FORM_NAME"
            End With
            schema.Add(pi)

            pi = New StringValuePropertyInfo
            With pi
                .Name = "EventScript"
                .ColumnName = "EVENT_SCRIPT"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Event Script"
                .Description = "This value property displays the event script."
                .IsValueType = True
                ' EventScript allows up to 600 characters and, unlike the key strings, is neither
                ' required nor given a capitalization rule.
                .MaxLength = 600
                .AccessModifier = AccessModifiers.Private
                .TypeRef = "EVENTSCRIPT"
            End With
            schema.Add(pi)

            pi = New StringValuePropertyInfo
            With pi
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Added by"
                .Description = "This value property displays the name of the person who created the record."
                .IsValueType = True
                ' AddedBy is required but ChangedBy is not, though both hold up to 20 upper-case
                ' characters.
                .IsRequired = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.UpperCase
                .AccessModifier = AccessModifiers.Private
                .TypeRef = "USER_ID"
            End With
            schema.Add(pi)

            Dim dpi As DateValuePropertyInfo
            dpi = New DateValuePropertyInfo
            With dpi
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(System.DateTime)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Added on"
                .Description = "This value property displays the date the record was created."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Private
                .TypeRef = "datetime"
            End With
            schema.Add(dpi)

            pi = New StringValuePropertyInfo
            With pi
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Modified by"
                .Description = "This value property displays the name of the person who last modified the record."
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.UpperCase
                .AccessModifier = AccessModifiers.Private
                .TypeRef = "USER_ID"
            End With
            schema.Add(pi)

            dpi = New DateValuePropertyInfo
            With dpi
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(System.DateTime)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Modified on"
                .Description = "This value property displays the date the record was last modified."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Private
                .TypeRef = "datetime"
            End With
            schema.Add(dpi)

            Dim lpi As Core.LongValuePropertyInfo
            lpi = New LongValuePropertyInfo
            With lpi
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(System.Int64)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Concurrency ID"
                .Description = "This value property displays the concurrency ID."
                .IsValueType = True
                .MinValue = 0
                ' ConcurrencyId is limited to 0 through 999999999999, twelve nines, which fits in
                ' the Int64 the property declares.
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.Private
                .TypeRef = "CONCURRENCY_ID"
            End With
            schema.Add(lpi)

            Dim bpi As BooleanValuePropertyInfo
            bpi = New BooleanValuePropertyInfo
            With bpi
                .Name = "SubmittedFlag"
                .ColumnName = "SUBMITTED_FLAG"
                .Type = GetType(System.Boolean)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Submitted"
                .Description = "This value property allows for the setting of the Submitted flag."
                .IsValueType = True
                .KeyPosition = 4
                ' SubmittedFlag defaults to False and is also the fourth key part.
                .DefaultValue = CType(False, System.Boolean)
                .AccessModifier = AccessModifiers.Private
                .TypeRef = "YES_NO"
            End With
            schema.Add(bpi)

            Dim cpi As CodePropertyInfo
            cpi = New CodePropertyInfo
            With cpi
                .Name = "FormeventCode"
                .ColumnName = "FORMEVENT_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeProperty
                ' FormeventCode is a code property of type AppCode rather than a plain string,
                ' matching the ICode the item exposes.
                .Type = GetType(CALNENIX.API.Core.AppCode)
                .Caption = "Form Event"
                .Description = "Form Event"
                .KeyPosition = 3
                .IsRequired = True
                .AccessModifier = AccessModifiers.Private
                ' This is the only property given code parameters: Subsystem META and Type
                ' FORMEVENT.
                .Parameters.Add(New CodeParameter("Subsystem", "META", False))
                .Parameters.Add(New CodeParameter("Type", "FORMEVENT", False))
            End With
            schema.Add(cpi)

            ' The schema is registered only after every property info has been added to it.
            Schemas.Add(schema)

        End Sub

        ''' <summary>
        ''' Finds the item type App maps to IMetadataFormEvent and looks for a public shared
        ''' PropertyDescriptors on it, with FlattenHierarchy so that inherited shared methods are
        ''' searched too.
        ''' </summary>
        Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection
            Dim t As Type
            Dim M As System.Reflection.MethodInfo

            t = App.GetAPITypeForInterface(GetType(IMetadataFormEvent))
            M = t.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.Static _
                                                                       Or System.Reflection.BindingFlags.FlattenHierarchy)
            If M Is Nothing Then
                ' If that type has no such method, the plain TypeDescriptor properties are
                ' returned, without the Bindable filter or fixed order that MetadataFormEvent
                ' applies.
                Return TypeDescriptor.GetProperties(t)
            Else
                ' Invoke gets Nothing for both the instance and the arguments because the method
                ' is shared and takes no parameters.
                Return DirectCast(M.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
            End If
        End Function

    End Class

End Namespace
