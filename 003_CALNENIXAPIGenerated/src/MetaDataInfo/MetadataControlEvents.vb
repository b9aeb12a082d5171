' Holds a list of metadata control event records and describes how they map to the
' META_CONTROL_EVENT table. InitializeClass sets the collection's name and namespace, and resolves
' the concrete list and item types from their interfaces through App. InitializeSchema then builds
' the column schema and reads the list interface set earlier, so it depends on InitializeClass
' having run first. The six key fields of the schema are the same six that the Fill overload puts
' into the filter before loading. The typed members wrap untyped base collection calls with casts
' to IMetadataControlEvent.
Imports CALNENIX.API.Core
Imports CALNENIX.API.MetaDataInfo
Imports System.Reflection
Imports System.ComponentModel

Namespace MetaDataInfo
<Serializable()>
<System.ComponentModel.Description("A collection of MetadataControlEvent objects.")> _
<ListBindable(True)> _
<Bindable(True)> _
Public Class MetadataControlEvents
    Inherits CALNENIX.API.Core.BusinessObjectCollection
    Implements IMetadataControlEvents


#Region " Constructors "

	Public Sub New()
		MyBase.New()
	End Sub

	Public Sub New(ByVal OrgId As String, OrgUnitId As String)
		' Forwards the two organisation identifiers unchanged to the base collection.
		MyBase.New(OrgId, OrgUnitId)
	End Sub

	Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
		' Builds a named collection owned by a parent business object, as when this list hangs off
		' another record.
		MyBase.New(Name, ParentObject)
	End Sub

    Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

    #End Region

#Region " Methods "

    Protected Overrides Sub InitializeClass()
        ' A name given by the constructor is kept; only an empty name falls back to the class's
        ' own name.
        If Me.Name.Length = 0 Then Me.Name = "MetadataControlEvents"


        Me.CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.MetaDataInfo

        _ListInterface = GetType(CALNENIX.API.MetaDataInfo.IMetadataControlEvents)
        ' The concrete list and item types come from App's interface mapping, so the collection
        ' can create instances of a class other than the generated one if App maps the interface
        ' that way.
        _ListType = App.GetAPITypeForInterface(Me._ListInterface)

        _ItemInterface = GetType(CALNENIX.API.MetaDataInfo.IMetadataControlEvent)
        _ItemType = App.GetAPITypeForInterface(Me._ItemInterface)

    End Sub

    Public Default ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.MetaDataInfo.IMetadataControlEvent Implements CALNENIX.API.MetaDataInfo.IMetadataControlEvents.Item
        Get
            ' An out-of-range index returns Nothing instead of raising an error. For example, with
            ' three items, index 3 or -1 yields Nothing and index 2 yields the last item.
            If nIndex >= 0 And nIndex < Me.Items.Count Then Return CType(MyBase.Item(nIndex), CALNENIX.API.MetaDataInfo.IMetadataControlEvent)
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Loads the rows matching one full key. Each of the six parameters is a key field of the
    ''' schema built below (KeyPosition 1 to 6).
    ''' </summary>
    Public Overridable Overloads Sub Fill(FormName As String, ControlName As String, ControlIndex As Integer, ParentForm As String, ControleventCode As String, SubmittedFlag As Boolean)
        ' Clears any earlier conditions first, so filters from a previous Fill do not pile up with
        ' the new ones.
        Filter.Reset()
		Filter.Add("FormName", FormName)
		Filter.Add("ControlName", ControlName)
		' Filter values are strings. CStr gives the integer as text, so ControlIndex 5 becomes
		' "5".
		Filter.Add("ControlIndex", CStr(ControlIndex))
		Filter.Add("ParentForm", ParentForm)
		Filter.Add("ControleventCode", ControleventCode)
		' CStr of a Boolean yields "True" or "False", which is the text that reaches the filter.
		Filter.Add("SubmittedFlag", CStr(SubmittedFlag))
		Fill()
	End Sub

    Public Function Add(Item As CALNENIX.API.MetaDataInfo.IMetadataControlEvent) As Integer Implements CALNENIX.API.MetaDataInfo.IMetadataControlEvents.Add
        MyBase.Add(CType(Item, CALNENIX.API.Core.IBusinessObject))
        ' The new item's index is reported as the last position in the list, Count - 1. For
        ' example, adding to a list of four returns 4.
        Return (Me.Count - 1)
    End Function

    Public Function AddNew() As CALNENIX.API.MetaDataInfo.IMetadataControlEvent Implements CALNENIX.API.MetaDataInfo.IMetadataControlEvents.AddNew
        ' Goes through the base AddNew and only narrows the result to the item interface.
        Return CType(MyBase.AddNew, CALNENIX.API.MetaDataInfo.IMetadataControlEvent)
    End Function

    Public Function CreateNew() As CALNENIX.API.MetaDataInfo.IMetadataControlEvent Implements CALNENIX.API.MetaDataInfo.IMetadataControlEvents.CreateNew
        Dim aItem As CALNENIX.API.Core.IBusinessObject

        ' Builds the item through BaseCreateNew rather than AddNew, and marks it as new so later
        ' processing treats it as a record not yet stored.
        aItem = MyBase.BaseCreateNew
        aItem.IsNewObjectFlag = True
        Return CType(aItem, CALNENIX.API.MetaDataInfo.IMetadataControlEvent)

    End Function

    Public Sub Remove(Item As CALNENIX.API.MetaDataInfo.IMetadataControlEvent) Implements CALNENIX.API.MetaDataInfo.IMetadataControlEvents.Remove
        MyBase.Remove(CType(Item, CALNENIX.API.Core.IBusinessObject))
    End Sub

    ''' <summary>
    ''' Describes each stored field of META_CONTROL_EVENT: its column, type, caption, limits and key
    ''' position. The fields are added to the schema in the order written.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()

        Dim oSchema As CALNENIX.API.Core.ISchema
        Dim AddedOn As CALNENIX.API.Core.DateValuePropertyInfo
        Dim ChangedBy As CALNENIX.API.Core.StringValuePropertyInfo
        Dim ChangedOn As CALNENIX.API.Core.DateValuePropertyInfo
        Dim ConcurrencyId As CALNENIX.API.Core.LongValuePropertyInfo
        Dim ControleventCode As CALNENIX.API.Core.StringValuePropertyInfo
        Dim ControlIndex As CALNENIX.API.Core.IntegerValuePropertyInfo
        Dim ControlName As CALNENIX.API.Core.StringValuePropertyInfo
        Dim EventScript As CALNENIX.API.Core.StringValuePropertyInfo
        Dim FormName As CALNENIX.API.Core.StringValuePropertyInfo
        Dim AddedBy As CALNENIX.API.Core.StringValuePropertyInfo
        Dim ParentForm As CALNENIX.API.Core.StringValuePropertyInfo
        Dim SubmittedFlag As CALNENIX.API.Core.BooleanValuePropertyInfo

        oSchema = New CALNENIX.API.Core.Schema
        ' Uses _ListInterface, which InitializeClass assigns, as the schema name.
        oSchema.Name = Me._ListInterface.FullName
        oSchema.ItemCaption = "Metadata Control Event"
        oSchema.TableName = "META_CONTROL_EVENT"
        oSchema.DatabaseObjectType = CALNENIX.API.Core.DatabaseObjectTypeEnum.Table

        'FormName prop
        FormName = New CALNENIX.API.Core.StringValuePropertyInfo
        With FormName
            .Name = "FormName"
            .ColumnName = "FORM_NAME"
            .Type = GetType(System.String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Data
            .Caption = "Form Name"
            .Description = "This value property displays the name of the form."
            .IsValueType = True
            .IsRequired = True
            ' KeyPosition 1 to 6 marks the composite key, with FormName, ControlName,
            ' ControlIndex, ParentForm, ControleventCode and SubmittedFlag in that order.
            .KeyPosition = 1
            .MaxLength = 40
            ' FormName is limited to 40 characters and carries an upper-case capitalization rule.
            ' The same rules apply to ParentForm.
            .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.UpperCase
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ExternalReadOnly
            .TypeRef = "APPLICATION_CODE"
        End With
        oSchema.Add(FormName)

        'ControlName prop
        ControlName = New CALNENIX.API.Core.StringValuePropertyInfo
        With ControlName
            .Name = "ControlName"
            .ColumnName = "CONTROL_NAME"
            .Type = GetType(System.String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Data
            .Caption = "Control Name"
            .Description = "This value property displays the name of the control."
            .IsValueType = True
            .IsRequired = True
            .KeyPosition = 2
            .MaxLength = 60
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ExternalReadOnly
            .TypeRef = "varchar"
        End With
        oSchema.Add(ControlName)

        'ControlIndex prop
        ControlIndex = New CALNENIX.API.Core.IntegerValuePropertyInfo
        With ControlIndex
            .Name = "ControlIndex"
            .ColumnName = "CONTROL_INDEX"
            .Type = GetType(System.Int32)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Data
            .Caption = "Control Index"
            .Description = "This value property displays the index of the control."
            .IsValueType = True
            .IsRequired = True
            .KeyPosition = 3
            ' ControlIndex is bounded to -999 through 999, so negative indexes are allowed.
            .MinValue = -999
            .MaxValue = 999
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ExternalReadOnly
            .TypeRef = "numeric"
        End With
        oSchema.Add(ControlIndex)

        'ParentForm prop
        ParentForm = New CALNENIX.API.Core.StringValuePropertyInfo
        With ParentForm
            .Name = "ParentForm"
            .ColumnName = "PARENT_FORM"
            .Type = GetType(System.String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Data
            .Caption = "Parent Form"
            .Description = "This value property displays the parent form."
            .IsValueType = True
            .IsRequired = True
            .KeyPosition = 4
            .MaxLength = 40
            .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.UpperCase
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ExternalReadOnly
            .TypeRef = "FORM_NAME"
        End With
        oSchema.Add(ParentForm)

        'ControleventCode prop
        ControleventCode = New CALNENIX.API.Core.StringValuePropertyInfo
        With ControleventCode
            .Name = "ControleventCode"
            .ColumnName = "CONTROLEVENT_CODE"
            .Type = GetType(System.String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Data
            .Caption = "Control Event"
            .Description = "This value property displays the control event code."
            .IsValueType = True
            .IsRequired = True
            .KeyPosition = 5
            .MaxLength = 20
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ExternalReadOnly
            .TypeRef = "varchar"
        End With
        oSchema.Add(ControleventCode)

        'EventScript prop
        EventScript = New CALNENIX.API.Core.StringValuePropertyInfo
        With EventScript
            .Name = "EventScript"
            .ColumnName = "EVENT_SCRIPT"
            .Type = GetType(System.String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Data
            .Caption = "Event Script"
            .Description = "This value property displays the script for the event."
            .IsValueType = True
            ' EventScript has no KeyPosition and is not required, so a record may exist without a
            ' script. It allows up to 600 characters.
            .MaxLength = 600
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ExternalReadOnly
            .TypeRef = "EVENTSCRIPT"
        End With
        oSchema.Add(EventScript)

        'AddedBy prop
        AddedBy = New CALNENIX.API.Core.StringValuePropertyInfo
        With AddedBy
            .Name = "AddedBy"
            .ColumnName = "ADDOPER"
            .Type = GetType(System.String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Data
            .Caption = "Added by"
            .Description = "This value property displays the name of the person who created the record."
            .IsValueType = True
            ' AddedBy is marked required, while ChangedBy below is not, because a record that was
            ' never modified has no modifier.
            .IsRequired = True
            .MaxLength = 20
            .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.UpperCase
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ExternalReadOnly
            .TypeRef = "USER_ID"
        End With
        oSchema.Add(AddedBy)

        'AddedOn prop
        AddedOn = New CALNENIX.API.Core.DateValuePropertyInfo
        With AddedOn
            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(System.DateTime)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Data
            .Caption = "AddedOn"
            .Description = "This value property displays the date the record was created."
            .IsValueType = True
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ExternalReadOnly
            .TypeRef = "datetime"
        End With
        oSchema.Add(AddedOn)

        'ChangedBy prop
        ChangedBy = New CALNENIX.API.Core.StringValuePropertyInfo
        With ChangedBy
            .Name = "ChangedBy"
            .ColumnName = "MODOPER"
            .Type = GetType(System.String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Data
            .Caption = "Modified by"
            .Description = "This value property displays the name of the person who last modified the record."
            .IsValueType = True
            .MaxLength = 20
            .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.UpperCase
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ExternalReadOnly
            .TypeRef = "USER_ID"
        End With
        oSchema.Add(ChangedBy)

        'ChangedOn prop
        ChangedOn = New CALNENIX.API.Core.DateValuePropertyInfo
        With ChangedOn
            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            .Type = GetType(System.DateTime)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Data
            .Caption = "Modified on"
            .Description = "This value property displays the date the record was last modified."
            .IsValueType = True
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ExternalReadOnly
            .TypeRef = "datetime"
        End With
        oSchema.Add(ChangedOn)

        'ConcurrencyId prop
        ConcurrencyId = New CALNENIX.API.Core.LongValuePropertyInfo
        With ConcurrencyId
            .Name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"
            .Type = GetType(System.Int64)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Data
            .Caption = "Concurrency ID"
            .Description = "This value property displays the concurrency ID."
            .IsValueType = True
            .MinValue = 0L
            ' The upper bound is twelve nines, and the lower bound of 0 rules out negative
            ' concurrency IDs.
            .MaxValue = 999999999999L
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ExternalReadOnly
            .TypeRef = "CONCURRENCY_ID"
        End With
        oSchema.Add(ConcurrencyId)

        'SubmittedFlag prop
        SubmittedFlag = New CALNENIX.API.Core.BooleanValuePropertyInfo
        With SubmittedFlag
            .Name = "SubmittedFlag"
            .ColumnName = "SUBMITTED_FLAG"
            .Type = GetType(System.Boolean)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Data
            .Caption = "Submitted"
            .Description = "This value property allows for the setting of the Submitted flag."
            .IsValueType = True
            ' SubmittedFlag is the sixth key part but is not marked required; it defaults to False
            ' when no value is given.
            .KeyPosition = 6
            .DefaultValue = False
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ExternalReadOnly
            .TypeRef = "YES_NO"
        End With
        oSchema.Add(SubmittedFlag)

        ' The finished schema is registered on the collection only after every property has been
        ' added.
        Me.Schemas.Add(oSchema)

    End Sub

    ''' <summary>
    ''' Shadows the base method so that binding code asking the collection gets the item type's
    ''' descriptors instead.
    ''' </summary>
    Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

        Dim m As MethodInfo
        Dim classType As Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.MetaDataInfo.IMetadataControlEvent))
        ' Searches for a public shared PropertyDescriptors on the resolved item type, including
        ' ones declared on its base classes (FlattenHierarchy).
        m = classType.GetMethod("PropertyDescriptors", BindingFlags.Static Or BindingFlags.Public Or BindingFlags.FlattenHierarchy)
        If m Is Nothing Then
            ' If no such method exists, falls back to the standard TypeDescriptor properties,
            ' which are neither filtered nor sorted by this code.
            Return TypeDescriptor.GetProperties(classType)

        End If
        ' Invokes the shared method with no instance and no arguments, and casts its result to the
        ' descriptor collection.
        Return CType(m.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
    End Function

#End Region 'Methods


End Class
End Namespace
