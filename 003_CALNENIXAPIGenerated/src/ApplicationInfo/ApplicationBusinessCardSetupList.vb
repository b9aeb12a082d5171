' Defines a bindable, serializable collection of business card setup records and maps each record
' onto the APP_BUSINESS_CARD_SETUP table. InitializeClass names the list and looks up the list and
' item implementation types from their interfaces through App.GetAPITypeForInterface.
' InitializeSchema then builds one Schema describing every column and adds it to Schemas. It reads
' _ListInterface, so InitializeClass has to have run first. Callers load rows with
' Fill(OrganizationUnitId), which narrows the shared Filter to one organization unit before the
' inherited Fill runs, and they work with items through typed wrappers that cast between the item
' interface and IBusinessObject.
Option Strict On
Option Explicit On

Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Reflection
Imports CALNENIX.Enumerations

Namespace ApplicationInfo
    ''' —————————————————————————————————————————————————————————————————————————————
    ''' <summary>
    ''' A collection of ApplicationBusinessCardSetup objects.
    ''' </summary>
    ''' —————————————————————————————————————————————————————————————————————————————
    <Serializable(), _
     ListBindable(True), _
     Bindable(True), _
     ComponentModel.Description("A collection of ApplicationBusinessCardSetup objects.")> _
    Public Class ApplicationBusinessCardSetupList
        Inherits CALNENIX.API.Core.BusinessObjectCollection
        Implements CALNENIX.API.ApplicationInfo.IApplicationBusinessCardSetupList
#Region " Constructors" ' –––––––––––––––––––––––––––––––––––––––––––––––––
        ''' <summary>
        ''' The body is empty, but VB still calls the base parameterless constructor implicitly, so
        ''' any base setup happens there.
        ''' </summary>
        Public Sub New()
        End Sub
        ''' <summary>
        ''' Passes the organization and organization unit identifiers straight to the base
        ''' constructor; this class keeps no copy of either.
        ''' </summary>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub
        ''' <summary>
        ''' Used when the list belongs to another business object, whose name and owner go to the
        ''' base. A non-empty name given here is kept, because InitializeClass replaces Name only
        ''' when it is empty.
        ''' </summary>
        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub
        ''' <summary>
        ''' Deserialization constructor for the Serializable attribute on the class. The base
        ''' restores state from info, and this class adds no fields of its own that would need
        ''' restoring here.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub
#End Region 'Constructors ––––––––––––––––––––––––––––––––––––––––––––––––

#Region " InitializeClass" ' –––––––––––––––––––––––––––––––––––––––––––––––
        ''' <summary>
        ''' Sets the identity and the interface-to-implementation mapping that the other members
        ''' rely on. InitializeSchema reads _ListInterface, which is set here, and Item, AddNew and
        ''' CreateNew all cast to the same item interface recorded in _ItemInterface.
        ''' </summary>
        Protected Overrides Sub InitializeClass()
            ' A name supplied through the Name/ParentObject constructor wins; only an empty name
            ' is replaced with the class's own name.
            If Me.Name.Length = 0 Then
                Me.Name = "ApplicationBusinessCardSetupList"
            End If
            ' Tags the collection with the ApplicationInfo value of NamespaceEnum.
            CALNENIXNamespace = NamespaceEnum.ApplicationInfo

            'Define the interface and implementation used by this object.
            _ListInterface = GetType(API.ApplicationInfo.IApplicationBusinessCardSetupList)
            ' The concrete list type is looked up at run time from the interface rather than fixed
            ' in this class, so whatever type App maps to the interface is the one recorded.
            _ListType = Global.App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(API.ApplicationInfo.IApplicationBusinessCardSetup)
            ' The item type is resolved the same way, and PropertyDescriptors repeats this lookup
            ' independently because it is Shared and cannot read these instance fields.
            _ItemType = Global.App.GetAPITypeForInterface(_ItemInterface)

        End Sub
#End Region 'InitializeClass –––––––––––––––––––––––––––––––––––––––––––––

#Region " Object Access" ' –––––––––––––––––––––––––––––––––––––––––––––––––
        ''' <summary>
        ''' Typed, bounds-checked indexer. An index outside 0 to Count - 1 returns Nothing instead
        ''' of raising. For a list of 3 items, nIndex 2 returns the last item, while 3 or -1 return
        ''' Nothing, so callers must test the result for Nothing.
        ''' </summary>
        Public ReadOnly Property Item(ByVal nIndex As Integer) As API.ApplicationInfo.IApplicationBusinessCardSetup Implements API.ApplicationInfo.IApplicationBusinessCardSetupList.Item
            Get
                ' And is not short-circuiting, so both comparisons are always evaluated; neither
                ' can fail, so the outcome is the same as with AndAlso.
                If nIndex >= 0 And nIndex < Me.Items.Count Then
                    ' Option Strict On forces this explicit cast from the base item. CType raises
                    ' InvalidCastException if a stored item does not implement
                    ' IApplicationBusinessCardSetup.
                    Return CType(MyBase.Item(nIndex), API.ApplicationInfo.IApplicationBusinessCardSetup)
                End If
                ' Reached only for an out-of-range index; an in-range slot returns its item, even
                ' if that item is Nothing.
                Return Nothing
            End Get
        End Property
        ''' <summary>
        ''' Loads the records for one organization unit. Reset runs first so criteria left in Filter
        ''' by an earlier call do not combine with the new one. For example, calling Fill("A") and
        ''' then Fill("B") filters the second load on "B" alone.
        ''' </summary>
        Public Overridable Overloads Sub Fill(ByVal OrganizationUnitId As System.String)
            Filter.Reset()
            ' The key string "OrganizationUnitId" is the same Name given to the key property in
            ' InitializeSchema, which maps to the ORG_UNIT_ID column.
            Filter.Add("OrganizationUnitId", OrganizationUnitId)
            ' The parameterless inherited Fill runs after Filter has been reset and given its
            ' single criterion.
            Me.Fill()
        End Sub
        ''' <summary>
        ''' Has no Implements clause, so only callers holding this class type, not the interface,
        ''' see it. It returns Count - 1, the last position after the base Add. For example, adding
        ''' to a list of 4 items gives Count 5 and a returned index of 4.
        ''' </summary>
        Public Function Add(ByVal Item As API.ApplicationInfo.IApplicationBusinessCardSetup) As Integer
            ' The explicit conversion to IBusinessObject is required under Option Strict. An
            ' argument whose runtime object is not an IBusinessObject fails at this cast before
            ' anything is added.
            MyBase.Add(CType(Item, IBusinessObject))
            Return Me.Count - 1
        End Function
        ''' <summary>
        ''' Lets the base create and insert the new item, then narrows it to the item interface. The
        ''' cast raises InvalidCastException if the base produces an object that does not implement
        ''' IApplicationBusinessCardSetup.
        ''' </summary>
        Public Function AddNew() As API.ApplicationInfo.IApplicationBusinessCardSetup Implements API.ApplicationInfo.IApplicationBusinessCardSetupList.AddNew
            AddNew = CType(MyBase.AddNew(), API.ApplicationInfo.IApplicationBusinessCardSetup)
        End Function
        ''' <summary>
        ''' Obtains an item from BaseCreateNew and sets IsNewObjectFlag. This method makes no call
        ''' of its own to add the item to the collection, unlike AddNew, which goes through the base
        ''' AddNew.
        ''' </summary>
        Public Function CreateNew() As CALNENIX.API.ApplicationInfo.IApplicationBusinessCardSetup Implements API.ApplicationInfo.IApplicationBusinessCardSetupList.CreateNew
            Dim Item As IBusinessObject = MyBase.BaseCreateNew
            ' The flag is set before the item is returned, so it is already True when the caller
            ' first receives the item.
            Item.IsNewObjectFlag = True
            ' Narrowed only after the flag is set, because IsNewObjectFlag is reached through the
            ' IBusinessObject reference.
            Return CType(Item, CALNENIX.API.ApplicationInfo.IApplicationBusinessCardSetup)
        End Function
        ''' <summary>
        ''' Typed wrapper over the base Remove. Like Add, it is not declared as implementing the
        ''' interface.
        ''' </summary>
        Public Sub Remove(ByVal Item As CALNENIX.API.ApplicationInfo.IApplicationBusinessCardSetup)
            ' Under Option Strict the item must be converted to IBusinessObject explicitly before
            ' the base Remove accepts it.
            MyBase.Remove(CType(Item, IBusinessObject))
        End Sub
#End Region 'Object Access -------------------------------------------------

#Region " InitializeSchema" ' ––––––––––––––––––––––––––––––––––––––––––––
        ''' <summary>
        ''' Builds the metadata that maps each property to a column. It reads
        ''' _ListInterface.FullName, so it depends on InitializeClass having set that field; if the
        ''' field were Nothing, this would raise NullReferenceException.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()
            ' One Schema instance collects every property below and is added to Schemas only at
            ' the end.
            Dim Schema As ISchema = New CALNENIX.API.Core.Schema()

            'Determine the list interface of the object to be returned
            Schema.Name = Me._ListInterface.FullName
            ' ItemCaption is the display name for a single record, not for the list.
            Schema.ItemCaption = "Application Business Card Setup"
            ' All ColumnName values below refer to columns of this table.
            Schema.TableName = "APP_BUSINESS_CARD_SETUP"
            ' Marks the data source as a table rather than another kind of database object.
            Schema.DatabaseObjectType = Global.CALNENIX.API.Core.DatabaseObjectTypeEnum.Table

            ' All property objects are created up front. The order of the Schema.Add calls below,
            ' not the order of these declarations, sets the order in which properties enter the
            ' schema.
            Dim AddedBy As New StringValuePropertyInfo                      'Property representing the UserId that added the record
            Dim AddedOn As New DateValuePropertyInfo                        'Property representing when the record was added
            Dim AddressBoldFlag As New BooleanValuePropertyInfo             'Property: AddressBoldFlag 
            Dim AddressFont As New StringValuePropertyInfo                  'Property: AddressFont 
            ' Colors use Long because their allowed range of plus or minus 9999999999 is beyond
            ' Integer's limit of about 2.1 billion.
            Dim AddressFontColor As New LongValuePropertyInfo               'Property: AddressFontColor 
            Dim AddressFontSize As New IntegerValuePropertyInfo             'Property: AddressFontSize 
            Dim AddressItalicFlag As New BooleanValuePropertyInfo           'Property: AddressItalicFlag 
            Dim ChangedBy As New StringValuePropertyInfo                    'Property representing the UserId that last changed the record
            Dim ChangedOn As New DateValuePropertyInfo                      'Property representing when the record was last changed
            ' ConcurrencyId also needs Long; its upper bound of 999999999999 is twelve digits.
            Dim ConcurrencyId As New LongValuePropertyInfo                  'Property representing the record concurrency id
            Dim IncludeAssociatesFlag As New BooleanValuePropertyInfo       'Property: IncludeAssociatesFlag 
            Dim IncludeSubsidiariesFlag As New BooleanValuePropertyInfo     'Property: IncludeSubsidiariesFlag 
            Dim ExpiredMemberFlag As New BooleanValuePropertyInfo           'Property: ExpiredMemberFlag 
            Dim MessageBoldFlag As New BooleanValuePropertyInfo             'Property: MessageBoldFlag 
            Dim MessageFont As New StringValuePropertyInfo                  'Property: MessageFont 
            Dim MessageFontColor As New LongValuePropertyInfo               'Property: MessageFontColor 
            Dim MessageFontSize As New IntegerValuePropertyInfo             'Property: MessageFontSize 
            Dim MessageItalicFlag As New BooleanValuePropertyInfo           'Property: MessageItalicFlag 
            Dim OrganizationId As New StringValuePropertyInfo               'Property representing the OrganizationId of the parent OrganizationUnit
            Dim OrganizationUnitId As New StringValuePropertyInfo           'Property representing the OrganizationUnitId of the parent OrganizationUnit
            Dim PhoneBoldFlag As New BooleanValuePropertyInfo               'Property: PhoneBoldFlag 
            Dim PhoneFont As New StringValuePropertyInfo                    'Property: PhoneFont 
            Dim PhoneFontColor As New LongValuePropertyInfo                 'Property: PhoneFontColor 
            Dim PhoneFontSize As New IntegerValuePropertyInfo               'Property: PhoneFontSize 
            Dim PhoneItalicFlag As New BooleanValuePropertyInfo             'Property: PhoneItalicFlag 

            '***************************************************************************************************
            ' Define OrganizationUnitId
            '***************************************************************************************************

            With OrganizationUnitId
                ' Name is the property name used through the API; ColumnName is the table column
                ' that holds the value.
                .Name = "OrganizationUnitId"
                .ColumnName = "ORG_UNIT_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Org Unit"
                .Description = "This value property displays the Org Unit ID."
                .IsValueType = True
                .IsRequired = True
                ' KeyPosition is set on this property only, which makes OrganizationUnitId the
                ' sole key column. OrganizationId is required, but it is not part of the key.
                .KeyPosition = 1
                ' Organization identifiers are limited to 8 characters and set to upper case, and
                ' OrganizationId below uses the same rules.
                .MaxLength = 8
                .Capitalization = CapitalizationRuleEnum.UpperCase
                .AccessModifier = AccessModifiers.Read
                ' Both organization identifiers share TypeRef "ORG".
                .TypeRef = "ORG"
                .IsAvailableforAdvancedSearch = True
                ' Each property has to be passed to Schema.Add inside its block; a property that
                ' is configured but never added is left out of the schema.
                Schema.Add(OrganizationUnitId)
            End With

            '***************************************************************************************************
            ' Define OrganizationId
            '***************************************************************************************************

            With OrganizationId
                .Name = "OrganizationId"
                .ColumnName = "ORG_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Organization"
                .Description = "This value property displays the organization ID."
                .IsValueType = True
                ' IsRequired is set on exactly three properties: this one, OrganizationUnitId and
                ' AddedBy.
                .IsRequired = True
                .MaxLength = 8
                .Capitalization = CapitalizationRuleEnum.UpperCase
                .AccessModifier = AccessModifiers.Read
                .TypeRef = "ORG"
                .IsAvailableforAdvancedSearch = True
                Schema.Add(OrganizationId)
            End With

            '***************************************************************************************************
            ' Define MessageFont
            '***************************************************************************************************

            With MessageFont
                .Name = "MessageFont"
                .ColumnName = "MESSAGE_FONT"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Font"
                .Description = "This value property displays the message font."
                .IsValueType = True
                ' Font names allow up to 30 characters, and no Capitalization rule is set for
                ' them, unlike the identifier columns.
                .MaxLength = 30
                .AccessModifier = AccessModifiers.Read
                .TypeRef = "FONT_NAME"
                Schema.Add(MessageFont)
            End With

            '***************************************************************************************************
            ' Define MessageFontSize
            '***************************************************************************************************

            With MessageFontSize
                .Name = "MessageFontSize"
                .ColumnName = "MESSAGE_FONT_SIZE"
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Font Size"
                .Description = "This value property displays the message font size."
                .IsValueType = True
                ' Font sizes accept -999 through 999, and the address and phone font sizes use the
                ' same range.
                .MinValue = -999
                .MaxValue = 999
                .AccessModifier = AccessModifiers.Read
                .TypeRef = "FONT_SIZE"
                Schema.Add(MessageFontSize)
            End With

            '***************************************************************************************************
            ' Define MessageFontColor
            '***************************************************************************************************

            With MessageFontColor
                .Name = "MessageFontColor"
                .ColumnName = "MESSAGE_FONT_COLOR"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Font Color"
                .Description = "This value property displays the message font color."
                .IsValueType = True
                ' The L suffix makes these literals Long; ten-digit bounds such as 9999999999
                ' cannot be typed as Integer.
                .MinValue = -9999999999L
                .MaxValue = 9999999999L
                .AccessModifier = AccessModifiers.Read
                .TypeRef = "FONT_COLOR"
                Schema.Add(MessageFontColor)
            End With

            '***************************************************************************************************
            ' Define MessageBoldFlag
            '***************************************************************************************************

            With MessageBoldFlag
                .Name = "MessageBoldFlag"
                .ColumnName = "MESSAGE_BOLD_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.DataProperty
                ' Captions such as "Font", "Bold" and "Italic" repeat across the message, address
                ' and phone groups, so Caption alone does not tell them apart; Name and ColumnName
                ' are unique.
                .Caption = "Bold"
                .Description = "This value property allows the setting of the Message Bold flag."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Read
                ' Every Boolean flag in this schema uses TypeRef "YES_NO".
                .TypeRef = "YES_NO"
                Schema.Add(MessageBoldFlag)
            End With

            '***************************************************************************************************
            ' Define MessageItalicFlag
            '***************************************************************************************************

            With MessageItalicFlag
                .Name = "MessageItalicFlag"
                .ColumnName = "MESSAGE_ITALIC_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Italic"
                .Description = "This value property allows for setting the Message Italic flag."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Read
                .TypeRef = "YES_NO"
                Schema.Add(MessageItalicFlag)
            End With

            '***************************************************************************************************
            ' Define AddressFont
            '***************************************************************************************************

            With AddressFont
                ' The address group repeats the message group's settings with ADDRESS_ column
                ' names. Changing one group's limits does not change the others, so edits must be
                ' repeated in each group.
                .Name = "AddressFont"
                .ColumnName = "ADDRESS_FONT"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Font"
                .Description = "This value property displays the address font."
                .IsValueType = True
                .MaxLength = 30
                .AccessModifier = AccessModifiers.Read
                .TypeRef = "FONT_NAME"
                Schema.Add(AddressFont)
            End With

            '***************************************************************************************************
            ' Define AddressFontSize
            '***************************************************************************************************

            With AddressFontSize
                .Name = "AddressFontSize"
                .ColumnName = "ADDRESS_FONT_SIZE"
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Font Size"
                .Description = "This value property displays the address font size."
                .IsValueType = True
                .MinValue = -999
                .MaxValue = 999
                .AccessModifier = AccessModifiers.Read
                .TypeRef = "FONT_SIZE"
                Schema.Add(AddressFontSize)
            End With

            '***************************************************************************************************
            ' Define AddressFontColor
            '***************************************************************************************************

            With AddressFontColor
                ' The address color range matches the message and phone colors at plus or minus
                ' 9999999999.
                .Name = "AddressFontColor"
                .ColumnName = "ADDRESS_FONT_COLOR"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Font Color"
                .Description = "This value property displays the address font color."
                .IsValueType = True
                .MinValue = -9999999999L
                .MaxValue = 9999999999L
                .AccessModifier = AccessModifiers.Read
                .TypeRef = "FONT_COLOR"
                Schema.Add(AddressFontColor)
            End With

            '***************************************************************************************************
            ' Define AddressBoldFlag
            '***************************************************************************************************

            With AddressBoldFlag
                .Name = "AddressBoldFlag"
                .ColumnName = "ADDRESS_BOLD_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Bold"
                .Description = "This value property allows for setting the Address Bold flag."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Read
                .TypeRef = "YES_NO"
                Schema.Add(AddressBoldFlag)
            End With

            '***************************************************************************************************
            ' Define AddressItalicFlag
            '***************************************************************************************************

            With AddressItalicFlag
                .Name = "AddressItalicFlag"
                .ColumnName = "ADDRESS_ITALIC_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Italic"
                .Description = "This value property allows for setting the Address Italic flag."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Read
                .TypeRef = "YES_NO"
                Schema.Add(AddressItalicFlag)
            End With

            '***************************************************************************************************
            ' Define PhoneFont
            '***************************************************************************************************

            With PhoneFont
                ' The phone group is a third copy of the same font, size, color, bold and italic
                ' settings, using PHONE_ column names.
                .Name = "PhoneFont"
                .ColumnName = "PHONE_FONT"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Font"
                .Description = "This value property displays the phone font."
                .IsValueType = True
                .MaxLength = 30
                .AccessModifier = AccessModifiers.Read
                .TypeRef = "FONT_NAME"
                Schema.Add(PhoneFont)
            End With

            '***************************************************************************************************
            ' Define PhoneFontSize
            '***************************************************************************************************

            With PhoneFontSize
                .Name = "PhoneFontSize"
                .ColumnName = "PHONE_FONT_SIZE"
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Font Size"
                .Description = "This value property displays the phone font size."
                .IsValueType = True
                .MinValue = -999
                .MaxValue = 999
                .AccessModifier = AccessModifiers.Read
                .TypeRef = "FONT_SIZE"
                Schema.Add(PhoneFontSize)
            End With

            '***************************************************************************************************
            ' Define PhoneFontColor
            '***************************************************************************************************

            With PhoneFontColor
                .Name = "PhoneFontColor"
                .ColumnName = "PHONE_FONT_COLOR"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Font Color"
                .Description = "This value property displays the phone font color."
                .IsValueType = True
                ' The phone color bounds follow the same Long range as the other two color
                ' properties.
                .MinValue = -9999999999L
                .MaxValue = 9999999999L
                .AccessModifier = AccessModifiers.Read
                .TypeRef = "FONT_COLOR"
                Schema.Add(PhoneFontColor)
            End With

            '***************************************************************************************************
            ' Define PhoneBoldFlag
            '***************************************************************************************************

            With PhoneBoldFlag
                .Name = "PhoneBoldFlag"
                .ColumnName = "PHONE_BOLD_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Bold"
                .Description = "This value property allows for setting the Phone Bold flag."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Read
                .TypeRef = "YES_NO"
                Schema.Add(PhoneBoldFlag)
            End With

            '***************************************************************************************************
            ' Define PhoneItalicFlag
            '***************************************************************************************************

            With PhoneItalicFlag
                .Name = "PhoneItalicFlag"
                .ColumnName = "PHONE_ITALIC_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Italic"
                .Description = "This value property allows for setting the Phone Itlaic flag."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Read
                .TypeRef = "YES_NO"
                Schema.Add(PhoneItalicFlag)
            End With

            'Define the standard CALNENIX metadata properties
            With AddedBy
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                ' String.Empty.GetType yields the same Type as GetType(String); likewise,
                ' Date.MinValue.GetType below yields the same Type as GetType(Date).
                .Type = String.Empty.GetType
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Added by"
                .Description = "This value property displays the name of the person who added the record."
                .IsValueType = True
                .IsRequired = True
                ' User identifiers allow up to 20 characters and are set to upper case.
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.UpperCase
                .AccessModifier = AccessModifiers.Read
                .TypeRef = "USER_ID"
                Schema.Add(AddedBy)
            End With

            ' AddedOn and ChangedOn set no range, no length and no required flag.
            With AddedOn
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = Date.MinValue.GetType
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Added on"
                .Description = "This value property displays the date the record was added."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Read
                .TypeRef = "datetime"
                Schema.Add(AddedOn)
            End With

            ' Matches AddedBy in length, case rule and TypeRef, but IsRequired is not set.
            With ChangedBy
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = String.Empty.GetType
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Modified by"
                .Description = "This value property displays the name of the person who last modified the record."
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.UpperCase
                .AccessModifier = AccessModifiers.Read
                .TypeRef = "USER_ID"
                Schema.Add(ChangedBy)
            End With

            With ChangedOn
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = Date.MinValue.GetType
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Modified on"
                .Description = "This value property displays the date the record was last modified."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Read
                .TypeRef = "datetime"
                Schema.Add(ChangedOn)
            End With

            ' Unlike the other numeric properties, its lower bound is 0 rather than a negative
            ' value.
            With ConcurrencyId
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Concurrency ID"
                .Description = "This value property displays the concurrency ID."
                .IsValueType = True
                .MinValue = 0
                ' A literal too large for Integer is given type Long automatically in VB, so no L
                ' suffix is needed here.
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.Read
                .TypeRef = "CONCURRENCY_ID"
                Schema.Add(ConcurrencyId)
            End With

            '***************************************************************************************************
            ' Define IncludeAssociatesFlag
            '***************************************************************************************************

            With IncludeAssociatesFlag
                .Name = "IncludeAssociatesFlag"
                .ColumnName = "INCLUDE_ASSOCIATES_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Include Associates"
                .Description = "This value property allows for the setting of the Include Associates flag."
                .IsValueType = True
                ' DefaultValue False is set only on this flag and the two that follow; the
                ' message, address and phone Boolean flags get no default in this schema.
                .DefaultValue = False
                .AccessModifier = AccessModifiers.Read
                .TypeRef = "YES_NO"
                Schema.Add(IncludeAssociatesFlag)
            End With

            '***************************************************************************************************
            ' Define IncludeSubsidiariesFlag
            '***************************************************************************************************

            With IncludeSubsidiariesFlag
                .Name = "IncludeSubsidiariesFlag"
                .ColumnName = "INCLUDE_SUBSIDIARIES_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Include Subsidiaries"
                .Description = "This value property allows for the setting of the Include Subsidiaries flag."
                .IsValueType = True
                .DefaultValue = False
                .AccessModifier = AccessModifiers.Read
                .TypeRef = "YES_NO"
                Schema.Add(IncludeSubsidiariesFlag)
            End With

            '***************************************************************************************************
            ' Define ExpiredMemberFlag
            '***************************************************************************************************

            With ExpiredMemberFlag
                .Name = "ExpiredMemberFlag"
                .ColumnName = "EXPIRED_MEMBER_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Expired Member"
                .Description = "This value property allows for the setting of the Expired Member flag."
                .IsValueType = True
                .DefaultValue = False
                .AccessModifier = AccessModifiers.Read
                .TypeRef = "YES_NO"
                Schema.Add(ExpiredMemberFlag)
            End With

            ' Adds the finished schema to the inherited Schemas collection; until this line, none
            ' of the properties above can be reached through Schemas.
            Schemas.Add(Schema)
        End Sub
#End Region ' InitializeSchema –––––––––––––––––––––––––––––––––––––––––––

#Region " PropertyDescriptors" ' ––––––––––––––––––––––––––––––––––––––––
        ''' <summary>
        ''' Shared, so data-binding code can get the item's property descriptors without a list
        ''' instance. Shadows hides any base member with the same name, so a call made through the
        ''' base class name does not reach this function.
        ''' </summary>
        Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            Dim ThisMethodInfo As System.Reflection.MethodInfo
            ' Resolves the item implementation type the same way InitializeClass does, because a
            ' Shared function cannot read the instance field _ItemType.
            Dim ApiType As Type = Global.App.GetAPITypeForInterface(GetType(API.ApplicationInfo.IApplicationBusinessCardSetup))
            ' With FlattenHierarchy, the lookup also finds a public static PropertyDescriptors
            ' declared on a base class of ApiType. If more than one public static overload has
            ' that name, GetMethod raises AmbiguousMatchException.
            ThisMethodInfo = ApiType.GetMethod("PropertyDescriptors", _
                             System.Reflection.BindingFlags.Static Or _
                              System.Reflection.BindingFlags.Public Or _
                              System.Reflection.BindingFlags.FlattenHierarchy)
            ' If no such static method exists, the descriptors come from TypeDescriptor, which
            ' describes the properties of the type itself.
            If ThisMethodInfo Is Nothing Then
                PropertyDescriptors = System.ComponentModel.TypeDescriptor.GetProperties(ApiType)
            Else
                ' Invoke with a Nothing target and Nothing arguments works only for a static
                ' method that takes no parameters. CType then raises InvalidCastException if that
                ' method returns something other than a PropertyDescriptorCollection.
                PropertyDescriptors = CType(ThisMethodInfo.Invoke(Nothing, Nothing), ComponentModel.PropertyDescriptorCollection)
            End If
        End Function
#End Region ' PropertyDescriptors –––––––––––––––––––––––––––––––––––––––


    End Class  'ApplicationBusinessCardSetupList
End Namespace
