' Defines a typed, data-bindable list of marketing mail broadcast items built on the shared
' business-object collection base, and describes through metadata how each item maps onto the
' MKT_MAIL_BROADCAST table. InitializeClass records the list and item interfaces and asks the
' application for the concrete types behind them. InitializeSchema then builds one property-info
' object per column and hands the finished schema to the base class's Schemas. The typed members
' (Item, Add, AddNew, CreateNew, Remove) only cast between the marketing interface and the base
' IBusinessObject and forward to the base. The three-argument Fill loads rows by putting the three
' key columns into the shared Filter and calling the base Fill, and the shared PropertyDescriptors
' returns binding metadata for the item type.
Namespace MarketingInfo
'''<summary>
'''A collection of Marketing Mail Broadcast objects
'''</summary>
<Serializable()> _
<ComponentModel.ListBindable(True)> _
<ComponentModel.Bindable(True)> _
<ComponentModel.Description("A collection of Marketing Mail Broadcast objects")> _
Public Class MarketingMailBroadcasts

    Inherits CALNENIX.API.Core.BusinessObjectCollection
    Implements CALNENIX.API.MarketingInfo.IMarketingMailBroadcasts

#Region " Constructors "

    ''' <summary>
    ''' None of the four constructors adds logic of its own. Each passes its arguments straight to
    ''' the matching base constructor, so the name, types and schema for this collection come from
    ''' the overridden InitializeClass and InitializeSchema further down.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Takes the organization and organization unit identifiers and gives them to the base
    ''' constructor. These are the same pair that forms key positions 1 and 2 in the schema.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Builds the collection under a given name and parent object. InitializeClass assigns the
    ''' default name only when Name is empty, so a non-empty name passed here is kept. ParentObject
    ''' is declared ByRef, so an assignment to it inside this constructor would change the caller's
    ''' variable; here it is only forwarded.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByRef ParentObject As CALNENIX.API.Core.IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Has the SerializationInfo/StreamingContext signature that .NET serialization calls on types
    ''' that handle their own serialization, which pairs with the Serializable attribute on the
    ''' class. info and context are handed unchanged to the base constructor.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

#End Region

#Region " Initialize class "

    ''' <summary>
    ''' Sets the per-type identity the generic base collection works from. Neither the list type nor
    ''' the item type is hard-coded: each is looked up from its interface through
    ''' [Global].App.GetAPITypeForInterface, so whatever concrete type the application returns for
    ''' an interface is the one stored. InitializeSchema takes the schema Name from
    ''' _ListInterface.FullName, so it depends on this method having set that field first.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
        ' Fills in the default name only when none was given. For example, a name of "Broadcasts"
        ' from the (Name, ParentObject) constructor stays as it is, while a zero-length name
        ' becomes "MarketingMailBroadcasts".
        If Me.Name.Length = 0 Then Me.Name = "MarketingMailBroadcasts"
        CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.MarketingInfo
        _ListInterface = GetType(CALNENIX.API.MarketingInfo.IMarketingMailBroadcasts)
        ' The list type is resolved from the interface stored on the line above, so these two
        ' lines must stay in this order; swapping them would pass an unset _ListInterface to the
        ' lookup.
        _ListType = [Global].App.GetAPITypeForInterface(_ListInterface)
        _ItemInterface = GetType(CALNENIX.API.MarketingInfo.IMarketingMailBroadcast)
        ' The item type uses the same interface-to-type pattern. The shared PropertyDescriptors
        ' function below repeats this lookup for IMarketingMailBroadcast itself, because a Shared
        ' member cannot read the instance field _ItemType.
        _ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)
    End Sub

#End Region

#Region " Array Index Methods "

    ''' <summary>
    ''' Typed indexer that hides the base Item with Shadows, and also serves as the interface's
    ''' Item. Shadows means it applies only when the caller holds a MarketingMailBroadcasts or
    ''' IMarketingMailBroadcasts reference; through a base-class reference, the base Item is used
    ''' instead.
    ''' </summary>
    Default Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.MarketingInfo.IMarketingMailBroadcast Implements CALNENIX.API.MarketingInfo.IMarketingMailBroadcasts.Item
        Get
            ' Range check: any index outside 0 to Items.Count - 1 gives Nothing instead of an
            ' exception. With three items, nIndex 2 returns the last item, while 3 or -1 return
            ' Nothing, so callers must test the result for Nothing. The non-short-circuit And
            ' evaluates both comparisons, which does no harm here because neither has side
            ' effects.
            If nIndex >= 0 And nIndex < Items.Count Then
                ' DirectCast requires the stored object to actually implement
                ' IMarketingMailBroadcast; an item of any other type makes it throw
                ' InvalidCastException.
                Return DirectCast(MyBase.Item(nIndex), CALNENIX.API.MarketingInfo.IMarketingMailBroadcast)
            End If
            ' This Nothing comes only from the out-of-range path. An in-range slot is always cast
            ' and returned, and if that slot itself holds Nothing, DirectCast also yields Nothing,
            ' so a Nothing result does not by itself prove the index was out of range.
            Return Nothing
        End Get
    End Property

#End Region

#Region " Fill Method "

    ''' <summary>
    ''' Loads the collection for one composite key. OrganizationId, OrganizationUnitId and KeyCode
    ''' are exactly the three properties given KeyPosition 1 to 3 in InitializeSchema.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal OrganizationId As String, ByVal OrganizationUnitId As String, ByVal KeyCode As String)
        ' Reset runs before the adds, and the adds run before Fill(). The parameterless Fill takes
        ' no arguments, so these three values can reach it only through this shared Filter, and
        ' calling Fill() before the adds would not see them.
        Filter.Reset()
        Filter.Add("OrganizationId", OrganizationId)
        Filter.Add("OrganizationUnitId", OrganizationUnitId)
        ' The filter keys are the schema property names, not the column names ORG_ID, ORG_UNIT_ID
        ' and KEY_CODE. Keep them in step with the Name values set in InitializeSchema.
        Filter.Add("KeyCode", KeyCode)
        Fill()
    End Sub
#End Region

#Region " Add Method "

    ''' <summary>
    ''' Widens the item to IBusinessObject, adds it through the base Add, then reports Count - 1 as
    ''' its index, treating the new item as the last one. For example, with two items present,
    ''' adding a third brings Count to 3 and returns 2.
    ''' </summary>
    Public Overloads Function Add(ByVal Item As CALNENIX.API.MarketingInfo.IMarketingMailBroadcast) As Integer Implements CALNENIX.API.MarketingInfo.IMarketingMailBroadcasts.Add
        MyBase.Add(CType(Item, CALNENIX.API.Core.IBusinessObject))
        Return Count - 1
    End Function

#End Region

#Region " AddNew method "

    ' Overloads AddNew method
    Public Overloads Function AddNew() As CALNENIX.API.MarketingInfo.IMarketingMailBroadcast Implements CALNENIX.API.MarketingInfo.IMarketingMailBroadcasts.AddNew
        ' Forwards to the base AddNew and narrows its result with CType. CType throws
        ' InvalidCastException if the base returns an object that does not implement
        ' IMarketingMailBroadcast.
        Return CType(MyBase.AddNew(), CALNENIX.API.MarketingInfo.IMarketingMailBroadcast)
    End Function
#End Region ' AddNew method

#Region " CreateNew Method "

    ''' <summary>
    ''' Gets a new item from BaseCreateNew, sets IsNewObjectFlag on it and returns it. This method
    ''' makes no Add call of its own, and the flag is set through IBusinessObject before the
    ''' narrowing cast.
    ''' </summary>
    Public Function CreateNew() As CALNENIX.API.MarketingInfo.IMarketingMailBroadcast Implements CALNENIX.API.MarketingInfo.IMarketingMailBroadcasts.CreateNew
        Dim objItem As CALNENIX.API.Core.IBusinessObject = MyBase.BaseCreateNew()
        ' Because the flag is set here rather than left to the caller, every object returned by
        ' CreateNew carries IsNewObjectFlag = True, whether or not the caller later adds it to a
        ' collection.
        objItem.IsNewObjectFlag = True
        Return CType(objItem, CALNENIX.API.MarketingInfo.IMarketingMailBroadcast)
    End Function

#End Region

#Region " Remove method "

    ''' <summary>
    ''' Widens the item to IBusinessObject and passes it to the base Remove. How an item that is not
    ''' in the list is handled is decided there, not here.
    ''' </summary>
    Public Overloads Sub Remove(ByVal Item As CALNENIX.API.MarketingInfo.IMarketingMailBroadcast) Implements CALNENIX.API.MarketingInfo.IMarketingMailBroadcasts.Remove
        MyBase.Remove(CType(Item, CALNENIX.API.Core.IBusinessObject))
    End Sub
#End Region

#Region " Initialize Schema "

    ''' <summary>
    ''' Builds the metadata that maps each item property to a column of MKT_MAIL_BROADCAST, then
    ''' registers it with the base collection's Schemas at the end. Every block follows one pattern:
    ''' create a typed property-info object (string, date, boolean, long or code), set its name,
    ''' column, type and rules, then add it to objSchema.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
        Dim objSchema As CALNENIX.API.Core.ISchema = New CALNENIX.API.Core.Schema
        ' Names the schema after the list interface's full name, which relies on InitializeClass
        ' having already set _ListInterface. If _ListInterface were still Nothing, reading
        ' FullName here would throw NullReferenceException.
        objSchema.Name = _ListInterface.FullName
        objSchema.ItemCaption = "Marketing Mail Broadcast"
        objSchema.TableName = "MKT_MAIL_BROADCAST"
        ' Marks the source as a table rather than another kind of database object, which matches
        ' the TableName set above.
        objSchema.DatabaseObjectType = CALNENIX.API.Core.DatabaseObjectTypeEnum.Table
#Region "PropertyInfo: OrganizationId "
        ' OrganizationId is the first part of the composite key, at KeyPosition 1.
        ' OrganizationUnitId and KeyCode follow at positions 2 and 3.
        Dim pOrganizationId As New CALNENIX.API.Core.StringValuePropertyInfo
        With pOrganizationId
            .Name = "OrganizationId"
            .ColumnName = "ORG_ID"
            .Type = GetType(System.String)
            ' Every plain column in this schema uses NormalValue; only the code-based properties
            ' at the end use CodeValue.
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.NormalValue
            .Caption = "Organization"
            .Description = "This value property displays the organization ID."
            ' IsValueType is True on every property in this schema, including the code properties.
            .IsValueType = True
            ' IsRequired is set on six properties: OrganizationId, OrganizationUnitId, KeyCode,
            ' AddedBy, AddedOn and ConcurrencyId. Every other property leaves it unset.
            .IsRequired = True
            .KeyPosition = 1
            ' Both organization identifiers are capped at 8 characters. The free-text columns
            ' allow 8000 and the user columns 20.
            .MaxLength = 8
            ' Capitalization is set explicitly on only four properties: OrganizationId,
            ' OrganizationUnitId, AddedBy and ChangedBy. The other string properties keep the
            ' StringValuePropertyInfo setting.
            .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.AllowAny
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            ' TypeRef "ORG" is shared by OrganizationId and OrganizationUnitId, while the
            ' free-text string columns use "varchar".
            .TypeRef = "ORG"
        End With
        objSchema.Add(pOrganizationId)
#End Region
#Region " PropertyInfo: OrganizationUnitId "
        Dim pOrganizationUnitId As New CALNENIX.API.Core.StringValuePropertyInfo
        With pOrganizationUnitId
            .Name = "OrganizationUnitId"
            .ColumnName = "ORG_UNIT_ID"
            .Type = GetType(System.String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.NormalValue
            .Caption = "Org Unit"
            .Description = "This value property displays the Org Unit ID."
            .IsValueType = True
            .IsRequired = True
            .KeyPosition = 2
            .MaxLength = 8
            .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.AllowAny
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "ORG"
        End With
        objSchema.Add(pOrganizationUnitId)
#End Region
#Region " PropertyInfo: KeyCode "
        ' KeyCode is the third key part. Unlike the two organization columns, it allows up to 8000
        ' characters and uses TypeRef varchar.
        Dim pKeyCode As New CALNENIX.API.Core.StringValuePropertyInfo
        With pKeyCode
            .Name = "KeyCode"
            .ColumnName = "KEY_CODE"
            .Type = GetType(System.String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.NormalValue
            .Caption = "Key Code"
            .Description = "This value property displays the key code."
            .IsValueType = True
            .IsRequired = True
            .KeyPosition = 3
            .MaxLength = 8000
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "varchar"
        End With
        objSchema.Add(pKeyCode)
#End Region
#Region "PropertyInfo: BroadcastBillingCode "
        ' BroadcastBillingCode is the only property here that sets IsReadOnly.OnInsert. IsReadOnly
        ' is an object with a setting per operation rather than a single flag, and only its insert
        ' setting is changed.
        Dim pBroadcastBillingCode As New CALNENIX.API.Core.StringValuePropertyInfo
        With pBroadcastBillingCode
            .Name = "BroadcastBillingCode"
            .ColumnName = "BROADCAST_BILLING_CODE"
            .Type = GetType(System.String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.NormalValue
            .Caption = "Broadcast Billing"
            .Description = "This value property displays the broadcast billing code."
            .IsValueType = True
            .IsReadOnly.OnInsert = True
            .MaxLength = 8000
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "varchar"
        End With
        objSchema.Add(pBroadcastBillingCode)
#End Region
#Region " PropertyInfo: BroadcastStartdate "
        ' Dates use DateValuePropertyInfo with System.DateTime and TypeRef datetime.
        ' BroadcastStartdate and VoicemailStartdate are optional, while AddedOn further down is
        ' required.
        Dim pBroadcastStartdate As New CALNENIX.API.Core.DateValuePropertyInfo
        With pBroadcastStartdate
            .Name = "BroadcastStartdate"
            .ColumnName = "BROADCAST_STARTDATE"
            .Type = GetType(System.DateTime)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.NormalValue
            .Caption = "Broadcast Begin Date"
            .Description = "This value property displays the broadcast begin date."
            .IsValueType = True
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "datetime"
        End With
        objSchema.Add(pBroadcastStartdate)
#End Region
#Region "PropertyInfo: AltFaxFile "
        ' The fax, wave and TTST file columns that follow are all optional strings of up to 8000
        ' characters with TypeRef varchar; they differ only in name, column, caption and
        ' description.
        Dim pAltFaxFile As New CALNENIX.API.Core.StringValuePropertyInfo
        With pAltFaxFile
            .Name = "AltFaxFile"
            .ColumnName = "ALT_FAX_FILE"
            .Type = GetType(System.String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.NormalValue
            .Caption = "Alt Fax File"
            .Description = "This value property displays the alternate fax file."
            .IsValueType = True
            .MaxLength = 8000
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "varchar"
        End With
        objSchema.Add(pAltFaxFile)
#End Region
#Region "PropertyInfo: FaxCoverSheet "
        Dim pFaxCoverSheet As New CALNENIX.API.Core.StringValuePropertyInfo
        With pFaxCoverSheet
            .Name = "FaxCoverSheet"
            .ColumnName = "FAX_COVER_SHEET"
            .Type = GetType(System.String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.NormalValue
            .Caption = "Fax Cover Sheet"
            .Description = "This value property displays the fax cover sheet."
            .IsValueType = True
            .MaxLength = 8000
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "varchar"
        End With
        objSchema.Add(pFaxCoverSheet)
#End Region
#Region "PropertyInfo: FaxGlobalHeader "
        Dim pFaxGlobalHeader As New CALNENIX.API.Core.StringValuePropertyInfo
        With pFaxGlobalHeader
            .Name = "FaxGlobalHeader"
            .ColumnName = "FAX_GLOBAL_HEADER"
            .Type = GetType(System.String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.NormalValue
            .Caption = "Fax Global Header"
            .Description = "This value property displays the fax global header."
            .IsValueType = True
            .MaxLength = 8000
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "varchar"
        End With
        objSchema.Add(pFaxGlobalHeader)
#End Region
#Region "PropertyInfo: FaxFromField1 "
        ' FaxFromField1 to FaxFromField5 and FaxToField1 to FaxToField5 form two numbered groups
        ' of five plain string columns. The FaxFromAPIPropertyName1-5 and FaxToAPIPropertyName1-5
        ' code properties at the end of the schema use the same numbering.
        Dim pFaxFromField1 As New CALNENIX.API.Core.StringValuePropertyInfo
        With pFaxFromField1
            .Name = "FaxFromField1"
            .ColumnName = "FAX_FROM_FIELD_1"
            .Type = GetType(System.String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.NormalValue
            .Caption = "Fax from Field 1"
            .Description = "This value property displays the first 'fax from' field."
            .IsValueType = True
            .MaxLength = 8000
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "varchar"
        End With
        objSchema.Add(pFaxFromField1)
#End Region
#Region "PropertyInfo: FaxFromField2 "
        Dim pFaxFromField2 As New CALNENIX.API.Core.StringValuePropertyInfo
        With pFaxFromField2
            .Name = "FaxFromField2"
            .ColumnName = "FAX_FROM_FIELD_2"
            .Type = GetType(System.String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.NormalValue
            .Caption = "Fax from Field 2"
            .Description = "This value property displays the second 'fax from' field."
            .IsValueType = True
            .MaxLength = 8000
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "varchar"
        End With
        objSchema.Add(pFaxFromField2)
#End Region
#Region "PropertyInfo: FaxFromField3 "
        Dim pFaxFromField3 As New CALNENIX.API.Core.StringValuePropertyInfo
        With pFaxFromField3
            .Name = "FaxFromField3"
            .ColumnName = "FAX_FROM_FIELD_3"
            .Type = GetType(System.String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.NormalValue
            .Caption = "Fax from Field 3"
            .Description = "This value property displays the third 'fax from' field."
            .IsValueType = True
            .MaxLength = 8000
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "varchar"
        End With
        objSchema.Add(pFaxFromField3)
#End Region
#Region "PropertyInfo: FaxFromField4 "
        Dim pFaxFromField4 As New CALNENIX.API.Core.StringValuePropertyInfo
        With pFaxFromField4
            .Name = "FaxFromField4"
            .ColumnName = "FAX_FROM_FIELD_4"
            .Type = GetType(System.String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.NormalValue
            .Caption = "Fax from Field 4"
            .Description = "This value property displays the fourth 'fax from' field."
            .IsValueType = True
            .MaxLength = 8000
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "varchar"
        End With
        objSchema.Add(pFaxFromField4)
#End Region
#Region "PropertyInfo: FaxFromField5 "
        Dim pFaxFromField5 As New CALNENIX.API.Core.StringValuePropertyInfo
        With pFaxFromField5
            .Name = "FaxFromField5"
            .ColumnName = "FAX_FROM_FIELD_5"
            .Type = GetType(System.String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.NormalValue
            .Caption = "Fax from Field 5"
            .Description = "This value property displays the fifth 'fax from' field."
            .IsValueType = True
            .MaxLength = 8000
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "varchar"
        End With
        objSchema.Add(pFaxFromField5)
#End Region
#Region "PropertyInfo: FaxToField1 "
        ' The 'to' group repeats the 'from' group's settings exactly, differing only in name,
        ' column, caption and description.
        Dim pFaxToField1 As New CALNENIX.API.Core.StringValuePropertyInfo
        With pFaxToField1
            .Name = "FaxToField1"
            .ColumnName = "FAX_TO_FIELD_1"
            .Type = GetType(System.String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.NormalValue
            .Caption = "Fax to Field 1"
            .Description = "This value property displays the first 'fax to' field."
            .IsValueType = True
            .MaxLength = 8000
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "varchar"
        End With
        objSchema.Add(pFaxToField1)
#End Region
#Region "PropertyInfo: FaxToField2 "
        Dim pFaxToField2 As New CALNENIX.API.Core.StringValuePropertyInfo
        With pFaxToField2
            .Name = "FaxToField2"
            .ColumnName = "FAX_TO_FIELD_2"
            .Type = GetType(System.String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.NormalValue
            .Caption = "Fax to Field 2"
            .Description = "This value property displays the second 'fax to' field."
            .IsValueType = True
            .MaxLength = 8000
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "varchar"
        End With
        objSchema.Add(pFaxToField2)
#End Region
#Region "PropertyInfo: FaxToField3 "
        Dim pFaxToField3 As New CALNENIX.API.Core.StringValuePropertyInfo
        With pFaxToField3
            .Name = "FaxToField3"
            .ColumnName = "FAX_TO_FIELD_3"
            .Type = GetType(System.String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.NormalValue
            .Caption = "Fax to Field 3"
            .Description = "This value property displays the third 'fax to' field."
            .IsValueType = True
            .MaxLength = 8000
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "varchar"
        End With
        objSchema.Add(pFaxToField3)
#End Region
#Region "PropertyInfo: FaxToField4 "
        Dim pFaxToField4 As New CALNENIX.API.Core.StringValuePropertyInfo
        With pFaxToField4
            .Name = "FaxToField4"
            .ColumnName = "FAX_TO_FIELD_4"
            .Type = GetType(System.String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.NormalValue
            .Caption = "Fax to Field 4"
            .Description = "This value property displays the fourth 'fax to' field."
            .IsValueType = True
            .MaxLength = 8000
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "varchar"
        End With
        objSchema.Add(pFaxToField4)
#End Region
#Region "PropertyInfo: FaxToField5 "
        Dim pFaxToField5 As New CALNENIX.API.Core.StringValuePropertyInfo
        With pFaxToField5
            .Name = "FaxToField5"
            .ColumnName = "FAX_TO_FIELD_5"
            .Type = GetType(System.String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.NormalValue
            .Caption = "Fax to Field 5"
            .Description = "This value property displays the fifth 'fax to' field."
            .IsValueType = True
            .MaxLength = 8000
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "varchar"
        End With
        objSchema.Add(pFaxToField5)
#End Region
#Region " PropertyInfo: VoicemailStartdate "
        Dim pVoicemailStartdate As New CALNENIX.API.Core.DateValuePropertyInfo
        With pVoicemailStartdate
            .Name = "VoicemailStartdate"
            .ColumnName = "VOICEMAIL_STARTDATE"
            .Type = GetType(System.DateTime)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.NormalValue
            .Caption = "Voicemail Begin Date"
            .Description = "This value property displays the voicemail begin date."
            .IsValueType = True
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "datetime"
        End With
        objSchema.Add(pVoicemailStartdate)
#End Region
#Region "PropertyInfo: RecipientstimezoneFlag "
        ' This is the only Boolean property in the schema, and it uses TypeRef YES_NO. Besides
        ' ConcurrencyId, it is the only property that sets a DefaultValue, here True.
        Dim pRecipientstimezoneFlag As New CALNENIX.API.Core.BooleanValuePropertyInfo
        With pRecipientstimezoneFlag
            .Name = "RecipientstimezoneFlag"
            .ColumnName = "RECIPIENTSTIMEZONE_FLAG"
            .Type = GetType(System.Boolean)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.NormalValue
            .Caption = "Recipient Time Zone"
            .Description = "This value property allows for the setting of the Recipients Time Zone flag."
            .IsValueType = True
            .DefaultValue = True
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "YES_NO"
        End With
        objSchema.Add(pRecipientstimezoneFlag)
#End Region
#Region "PropertyInfo: WaveLiveFile "
        Dim pWaveLiveFile As New CALNENIX.API.Core.StringValuePropertyInfo
        With pWaveLiveFile
            .Name = "WaveLiveFile"
            .ColumnName = "WAVE_LIVE_FILE"
            .Type = GetType(System.String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.NormalValue
            .Caption = "Wave Live File"
            .Description = "This value property displays the Wave Live file."
            .IsValueType = True
            .MaxLength = 8000
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "varchar"
        End With
        objSchema.Add(pWaveLiveFile)
#End Region
#Region "PropertyInfo: TtstLiveFile "
        Dim pTtstLiveFile As New CALNENIX.API.Core.StringValuePropertyInfo
        With pTtstLiveFile
            .Name = "TtstLiveFile"
            .ColumnName = "TTST_LIVE_FILE"
            .Type = GetType(System.String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.NormalValue
            .Caption = "TTST Live File"
            .Description = "This value property displays the Test Live file."
            .IsValueType = True
            .MaxLength = 8000
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "varchar"
        End With
        objSchema.Add(pTtstLiveFile)
#End Region
#Region "PropertyInfo: TtstVoicemailFile "
        Dim pTtstVoicemailFile As New CALNENIX.API.Core.StringValuePropertyInfo
        With pTtstVoicemailFile
            .Name = "TtstVoicemailFile"
            .ColumnName = "TTST_VOICEMAIL_FILE"
            .Type = GetType(System.String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.NormalValue
            .Caption = "TTST Voicemail File"
            .Description = "This value property displays the Test Voicemail file."
            .IsValueType = True
            .MaxLength = 8000
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "varchar"
        End With
        objSchema.Add(pTtstVoicemailFile)
#End Region
#Region "PropertyInfo: AttachWaveFile "
        Dim pAttachWaveFile As New CALNENIX.API.Core.StringValuePropertyInfo
        With pAttachWaveFile
            .Name = "AttachWaveFile"
            .ColumnName = "ATTACH_WAVE_FILE"
            .Type = GetType(System.String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.NormalValue
            .Caption = "Attach Wave File"
            .Description = "This value property displays the Attach Wave file."
            .IsValueType = True
            .MaxLength = 8000
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "varchar"
        End With
        objSchema.Add(pAttachWaveFile)
#End Region
#Region "PropertyInfo: AddedBy "
        ' AddedBy and AddedOn are both required, while ChangedBy and ChangedOn are optional. The
        ' two user properties are capped at 20 characters with TypeRef USER_ID and map to
        ' ADDOPER/MODOPER; the two dates map to ADDDATE/MODDATE.
        Dim pAddedBy As New CALNENIX.API.Core.StringValuePropertyInfo
        With pAddedBy
            .Name = "AddedBy"
            .ColumnName = "ADDOPER"
            .Type = GetType(System.String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.NormalValue
            .Caption = "Added by"
            .Description = "This value property displays the name of the person who added the record."
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 20
            .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.AllowAny
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "USER_ID"
        End With
        objSchema.Add(pAddedBy)
#End Region
#Region "PropertyInfo: AddedOn "
        Dim pAddedOn As New CALNENIX.API.Core.DateValuePropertyInfo
        With pAddedOn
            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(System.DateTime)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.NormalValue
            .Caption = "Added on"
            .Description = "This value property displays the date the record was added."
            .IsValueType = True
            .IsRequired = True
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "datetime"
        End With
        objSchema.Add(pAddedOn)
#End Region
#Region "PropertyInfo: ChangedBy "
        Dim pChangedBy As New CALNENIX.API.Core.StringValuePropertyInfo
        With pChangedBy
            .Name = "ChangedBy"
            .ColumnName = "MODOPER"
            .Type = GetType(System.String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.NormalValue
            .Caption = "Modified by"
            .Description = "This value property displays the name of the person who last modified the record."
            .IsValueType = True
            .MaxLength = 20
            .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.AllowAny
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "USER_ID"
        End With
        objSchema.Add(pChangedBy)
#End Region
#Region "PropertyInfo: ChangedOn "
        Dim pChangedOn As New CALNENIX.API.Core.DateValuePropertyInfo
        With pChangedOn
            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            .Type = GetType(System.DateTime)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.NormalValue
            .Caption = "Modified on"
            .Description = "This value property displays the date the record was last modified."
            .IsValueType = True
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "datetime"
        End With
        objSchema.Add(pChangedOn)
#End Region
#Region "PropertyInfo: ConcurrencyId "
        ' ConcurrencyId is a required Int64 with a default of 0 and an allowed range of
        ' -999999999999 to 999999999999, which is twelve digits and well inside Int64. A value
        ' such as 1000000000000 lies above MaxValue.
        Dim pConcurrencyId As New CALNENIX.API.Core.LongValuePropertyInfo
        With pConcurrencyId
            .Name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"
            .Type = GetType(System.Int64)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.NormalValue
            .Caption = "Concurrency ID"
            .Description = "This value property displays the concurrency ID."
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 0
            .MinValue = -999999999999
            .MaxValue = 999999999999
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "CONCURRENCY_ID"
        End With
        objSchema.Add(pConcurrencyId)
#End Region
#Region "PropertyInfo: WaveVoicemailFile "
        ' WaveVoicemailFile is added after the audit and concurrency properties rather than next
        ' to the other wave files, but its settings match theirs.
        Dim pWaveVoicemailFile As New CALNENIX.API.Core.StringValuePropertyInfo
        With pWaveVoicemailFile
            .Name = "WaveVoicemailFile"
            .ColumnName = "WAVE_VOICEMAIL_FILE"
            .Type = GetType(System.String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.NormalValue
            .Caption = "Wave Voicemail File"
            .Description = "This value property displays the Wave Voicemail file."
            .IsValueType = True
            .MaxLength = 8000
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "varchar"
        End With
        objSchema.Add(pWaveVoicemailFile)
#End Region
#Region "PropertyInfo: ApplicationBroadcastCommunicationId "
        ' Uses the same twelve-digit range as ConcurrencyId but is neither required nor given a
        ' default, and its TypeRef is NUMERIC_ID.
        Dim pApplicationBroadcastCommunicationId As New CALNENIX.API.Core.LongValuePropertyInfo
        With pApplicationBroadcastCommunicationId
            .Name = "ApplicationBroadcastCommunicationId"
            .ColumnName = "APP_BROADCAST_COMM_ID"
            .Type = GetType(System.Int64)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.NormalValue
            .Caption = "Application Broadcast Communication ID"
            .Description = "This value property displays the application broadcast communication ID."
            .IsValueType = True
            .MinValue = -999999999999
            .MaxValue = 999999999999
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "NUMERIC_ID"
        End With
        objSchema.Add(pApplicationBroadcastCommunicationId)
#End Region

#Region "PropertyInfo: FaxCoverSheetCode"
        ' From here on, each property is a CodeValue built with CodePropertyInfo and carries
        ' Parameters, given as CodeParameter name/value pairs, instead of a MaxLength.
        ' FaxCoverSheetCode is typed as AppCode and takes Type and Subsystem parameters. The ten
        ' name properties below are typed as MetaViewColumnList and take APPLICATION and VIEW_NAME
        ' parameters.
        Dim pFaxCoverSheetCode As New CALNENIX.API.Core.CodePropertyInfo
        With pFaxCoverSheetCode
            .Name = "FaxCoverSheetCode"
            .ColumnName = "FAX_COVER_SHEET_CODE"
            .IsValueType = True
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CodeValue
            .Type = GetType(CALNENIX.API.Core.AppCode)
            .Caption = "Cover Sheet Code"
            .Description = "Fax Cover Sheet Code"
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "FAX_COVER_SHEET_CODE", False))
            .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "MKT", False))
        End With
        objSchema.Add(pFaxCoverSheetCode)
#End Region
#Region "PropertyInfo: FaxFromAPIPropertyName1"
        ' All ten FaxFrom/FaxTo API property name entries pass the same APPLICATION and VIEW_NAME
        ' values, so they all name the view APP_ORG_UNIT_ADDRESS. Pointing one of them at another
        ' view means editing only that block's parameters.
        Dim pFaxFromAPIPropertyName1 As New CALNENIX.API.Core.CodePropertyInfo
        With pFaxFromAPIPropertyName1
            .Name = "FaxFromAPIPropertyName1"
            .ColumnName = "FAX_FROM_API_PROPERTY_NAME1"
            .IsValueType = True
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CodeValue
            .Type = GetType(CALNENIX.API.Core.MetaViewColumnList)
            .Caption = "Fax from Name 1"
            .Description = "Fax from Name 1"
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .Parameters.Add(New CALNENIX.API.Core.CodeParameter("APPLICATION", "MKT006", False))
            .Parameters.Add(New CALNENIX.API.Core.CodeParameter("VIEW_NAME", "APP_ORG_UNIT_ADDRESS", False))
        End With
        objSchema.Add(pFaxFromAPIPropertyName1)
#End Region
#Region "PropertyInfo: FaxFromAPIPropertyName2"
        Dim pFaxFromAPIPropertyName2 As New CALNENIX.API.Core.CodePropertyInfo
        With pFaxFromAPIPropertyName2
            .Name = "FaxFromAPIPropertyName2"
            .ColumnName = "FAX_FROM_API_PROPERTY_NAME2"
            .IsValueType = True
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CodeValue
            .Type = GetType(CALNENIX.API.Core.MetaViewColumnList)
            .Caption = "Fax from Name 2"
            .Description = "Fax from Name 2"
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .Parameters.Add(New CALNENIX.API.Core.CodeParameter("APPLICATION", "MKT006", False))
            .Parameters.Add(New CALNENIX.API.Core.CodeParameter("VIEW_NAME", "APP_ORG_UNIT_ADDRESS", False))
        End With
        objSchema.Add(pFaxFromAPIPropertyName2)
#End Region
#Region "PropertyInfo: FaxFromAPIPropertyName3"
        Dim pFaxFromAPIPropertyName3 As New CALNENIX.API.Core.CodePropertyInfo
        With pFaxFromAPIPropertyName3
            .Name = "FaxFromAPIPropertyName3"
            .ColumnName = "FAX_FROM_API_PROPERTY_NAME3"
            .IsValueType = True
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CodeValue
            .Type = GetType(CALNENIX.API.Core.MetaViewColumnList)
            .Caption = "Fax from Name 3"
            .Description = "Fax from Name 3"
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .Parameters.Add(New CALNENIX.API.Core.CodeParameter("APPLICATION", "MKT006", False))
            .Parameters.Add(New CALNENIX.API.Core.CodeParameter("VIEW_NAME", "APP_ORG_UNIT_ADDRESS", False))
        End With
        objSchema.Add(pFaxFromAPIPropertyName3)
#End Region
#Region "PropertyInfo: FaxFromAPIPropertyName4"
        Dim pFaxFromAPIPropertyName4 As New CALNENIX.API.Core.CodePropertyInfo
        With pFaxFromAPIPropertyName4
            .Name = "FaxFromAPIPropertyName4"
            .ColumnName = "FAX_FROM_API_PROPERTY_NAME4"
            .IsValueType = True
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CodeValue
            .Type = GetType(CALNENIX.API.Core.MetaViewColumnList)
            .Caption = "Fax from Name 4"
            .Description = "Fax from Name 4"
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .Parameters.Add(New CALNENIX.API.Core.CodeParameter("APPLICATION", "MKT006", False))
            .Parameters.Add(New CALNENIX.API.Core.CodeParameter("VIEW_NAME", "APP_ORG_UNIT_ADDRESS", False))
        End With
        objSchema.Add(pFaxFromAPIPropertyName4)
#End Region
#Region "PropertyInfo: FaxFromAPIPropertyName5"
        Dim pFaxFromAPIPropertyName5 As New CALNENIX.API.Core.CodePropertyInfo
        With pFaxFromAPIPropertyName5
            .Name = "FaxFromAPIPropertyName5"
            .ColumnName = "FAX_FROM_API_PROPERTY_NAME5"
            .IsValueType = True
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CodeValue
            .Type = GetType(CALNENIX.API.Core.MetaViewColumnList)
            .Caption = "Fax from Name 5"
            .Description = "Fax from Name 5"
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .Parameters.Add(New CALNENIX.API.Core.CodeParameter("APPLICATION", "MKT006", False))
            .Parameters.Add(New CALNENIX.API.Core.CodeParameter("VIEW_NAME", "APP_ORG_UNIT_ADDRESS", False))
        End With
        objSchema.Add(pFaxFromAPIPropertyName5)
#End Region
#Region "PropertyInfo: FaxToAPIPropertyName5"
        ' The 'to' name properties are added in descending order, 5 down to 1, the reverse of the
        ' 'from' group. Anything that walks the schema in insertion order will meet them reversed.
        Dim pFaxToAPIPropertyName5 As New CALNENIX.API.Core.CodePropertyInfo
        With pFaxToAPIPropertyName5
            .Name = "FaxToAPIPropertyName5"
            .ColumnName = "FAX_TO_API_PROPERTY_NAME5"
            .IsValueType = True
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CodeValue
            .Type = GetType(CALNENIX.API.Core.MetaViewColumnList)
            .Caption = "Fax to Name 5"
            .Description = "Fax to Name 5"
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .Parameters.Add(New CALNENIX.API.Core.CodeParameter("APPLICATION", "MKT006", False))
            .Parameters.Add(New CALNENIX.API.Core.CodeParameter("VIEW_NAME", "APP_ORG_UNIT_ADDRESS", False))
        End With
        objSchema.Add(pFaxToAPIPropertyName5)
#End Region
#Region "PropertyInfo: FaxToAPIPropertyName4"
        Dim pFaxToAPIPropertyName4 As New CALNENIX.API.Core.CodePropertyInfo
        With pFaxToAPIPropertyName4
            .Name = "FaxToAPIPropertyName4"
            .ColumnName = "FAX_TO_API_PROPERTY_NAME4"
            .IsValueType = True
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CodeValue
            .Type = GetType(CALNENIX.API.Core.MetaViewColumnList)
            .Caption = "Fax to Name 4"
            .Description = "Fax to Name 4"
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .Parameters.Add(New CALNENIX.API.Core.CodeParameter("APPLICATION", "MKT006", False))
            .Parameters.Add(New CALNENIX.API.Core.CodeParameter("VIEW_NAME", "APP_ORG_UNIT_ADDRESS", False))
        End With
        objSchema.Add(pFaxToAPIPropertyName4)
#End Region
#Region "PropertyInfo: FaxToAPIPropertyName3"
        Dim pFaxToAPIPropertyName3 As New CALNENIX.API.Core.CodePropertyInfo
        With pFaxToAPIPropertyName3
            .Name = "FaxToAPIPropertyName3"
            .ColumnName = "FAX_TO_API_PROPERTY_NAME3"
            .IsValueType = True
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CodeValue
            .Type = GetType(CALNENIX.API.Core.MetaViewColumnList)
            .Caption = "Fax to Name 3"
            .Description = "Fax to Name 3"
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .Parameters.Add(New CALNENIX.API.Core.CodeParameter("APPLICATION", "MKT006", False))
            .Parameters.Add(New CALNENIX.API.Core.CodeParameter("VIEW_NAME", "APP_ORG_UNIT_ADDRESS", False))
        End With
        objSchema.Add(pFaxToAPIPropertyName3)
#End Region
#Region "PropertyInfo: FaxToAPIPropertyName2"
        Dim pFaxToAPIPropertyName2 As New CALNENIX.API.Core.CodePropertyInfo
        With pFaxToAPIPropertyName2
            .Name = "FaxToAPIPropertyName2"
            .ColumnName = "FAX_TO_API_PROPERTY_NAME2"
            .IsValueType = True
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CodeValue
            .Type = GetType(CALNENIX.API.Core.MetaViewColumnList)
            .Caption = "Fax to Name 2"
            .Description = "Fax to Name 2"
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .Parameters.Add(New CALNENIX.API.Core.CodeParameter("APPLICATION", "MKT006", False))
            .Parameters.Add(New CALNENIX.API.Core.CodeParameter("VIEW_NAME", "APP_ORG_UNIT_ADDRESS", False))
        End With
        objSchema.Add(pFaxToAPIPropertyName2)
#End Region
#Region "PropertyInfo: FaxToAPIPropertyName1"
        Dim pFaxToAPIPropertyName1 As New CALNENIX.API.Core.CodePropertyInfo
        With pFaxToAPIPropertyName1
            .Name = "FaxToAPIPropertyName1"
            .ColumnName = "FAX_TO_API_PROPERTY_NAME1"
            .IsValueType = True
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CodeValue
            .Type = GetType(CALNENIX.API.Core.MetaViewColumnList)
            .Caption = "Fax to Name 1"
            .Description = "FaxToAPIPropertyName1"
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .Parameters.Add(New CALNENIX.API.Core.CodeParameter("APPLICATION", "MKT006", False))
            .Parameters.Add(New CALNENIX.API.Core.CodeParameter("VIEW_NAME", "APP_ORG_UNIT_ADDRESS", False))
        End With
        ' This is the last property added. objSchema is passed to Schemas only after it, so this
        ' method never registers a half-built schema.
        objSchema.Add(pFaxToAPIPropertyName1)
#End Region

        ' Add Schema to Schemas collection of base class
        Schemas.Add(objSchema)
    End Sub
#End Region
#Region " PropertyDescriptors "
    ''' <summary>
    ''' Shared, so it can be called without a collection instance. It resolves the concrete item
    ''' type from IMarketingMailBroadcast the same way InitializeClass does, and prefers that type's
    ''' own public static PropertyDescriptors. If the type has none, it returns the standard
    ''' TypeDescriptor.GetProperties result for the type.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        Dim objMethod As Reflection.MethodInfo
        ' Resolved on every call rather than cached, because a Shared member cannot read the
        ' instance field _ItemType.
        Dim objInterfaceType As Type = [Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.MarketingInfo.IMarketingMailBroadcast))
        ' FlattenHierarchy together with Public and Static lets GetMethod find a public static
        ' PropertyDescriptors declared either on the item type or on one of its base classes.
        ' Looking up by name alone throws AmbiguousMatchException if more than one overload with
        ' that name exists.
        objMethod = objInterfaceType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.FlattenHierarchy Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static)
        If objMethod Is Nothing Then
            ' Fallback path: with no such method, the descriptors come from
            ' TypeDescriptor.GetProperties(Type), which describes the properties of the concrete
            ' item type.
            Return System.ComponentModel.TypeDescriptor.GetProperties(objInterfaceType)
        Else
            ' The method found is static, so Invoke gets Nothing as the target and Nothing as the
            ' argument list, which means it must take no parameters. Its result is cast to
            ' PropertyDescriptorCollection with CType.
            Return CType(objMethod.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
        End If
    End Function
#End Region
End Class
End Namespace
