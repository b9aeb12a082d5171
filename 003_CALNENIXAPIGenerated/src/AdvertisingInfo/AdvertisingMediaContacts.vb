' Provides a typed, data-bindable list of advertising media contacts on top of
' BusinessObjectCollection. InitializeClass names the collection and resolves the concrete list
' and item types from their interfaces through [Global].App.GetAPITypeForInterface.
' InitializeSchema builds one schema that maps each item property to a column of the
' ADV_MEDIA_CONTACT table, with its limits and rules. The typed Item, Add, AddNew, CreateNew and
' Remove members cast between IAdvertisingMediaContact and IBusinessObject and hand the real work
' to the base. Fill(MediaContactId) swaps the shared Filter for a single key criterion before
' loading.
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.AdvertisingInfo
Imports CALNENIX.API.LanguagesInfo
Imports CALNENIX.CommonPropertyNames

Namespace AdvertisingInfo

    ''' <summary>
    ''' Serializable pairs with the SerializationInfo constructor below, and the ListBindable and
    ''' Bindable attributes mark the list and its items for component-model data binding.
    ''' </summary>
    <Serializable(), _
    System.ComponentModel.Description("A collection of Advertising Media Contact objects"), _
    System.ComponentModel.ListBindable(True), _
    System.ComponentModel.Bindable(True)> _
    Public Class AdvertisingMediaContacts
        Inherits BusinessObjectCollection
        Implements IAdvertisingMediaContacts

#Region " Constructors "

        ''' <summary>
        ''' Adds nothing of its own; the class-specific setup lives in the InitializeClass and
        ''' InitializeSchema overrides.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub
        ''' <summary>
        ''' Passes the organization and organization unit ids straight to the base constructor
        ''' without checking them.
        ''' </summary>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub
        ''' <summary>
        ''' Passes the collection name and parent object to the base. InitializeClass keeps a
        ''' non-empty name and only defaults an empty one.
        ''' </summary>
        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub
        ''' <summary>
        ''' This is the signature .NET serialization uses to rebuild an object from
        ''' SerializationInfo; it only forwards to the base.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        Protected Overrides Sub InitializeClass()
            ' Finish setting information about this class
            If Me.Name.Length = 0 Then Me.Name = "AdvertisingMediaContacts"
            ' Tags the collection with the AdvertisingInfo namespace, alongside the name defaulted
            ' just above.
            Me.CALNENIXNamespace = NamespaceEnum.AdvertisingInfo

            ' Set information about the types
            Me._ListInterface = GetType(IAdvertisingMediaContacts)
            ' The list type is looked up from _ListInterface, so the interface must be assigned on
            ' the line before this one.
            Me._ListType = [Global].App.GetAPITypeForInterface(Me._ListInterface)
            Me._ItemInterface = GetType(IAdvertisingMediaContact)
            ' The DirectCast calls in Item, AddNew and CreateNew throw InvalidCastException if an
            ' object coming back from the base does not implement IAdvertisingMediaContact.
            Me._ItemType = [Global].App.GetAPITypeForInterface(Me._ItemInterface)
        End Sub

        ''' <summary>
        ''' Gives typed read access by position and returns Nothing instead of throwing when the
        ''' index is out of range.
        ''' </summary>
        Default Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As IAdvertisingMediaContact _
            Implements IAdvertisingMediaContacts.Item
            Get
                ' Both bounds are checked (And evaluates both sides). With 3 items, indexes 0 to 2
                ' return items, while -1 and 3 return Nothing.
                If nIndex >= 0 And nIndex < Me.Items.Count Then
                    Return DirectCast(MyBase.Item(nIndex), IAdvertisingMediaContact)
                End If
                Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' Loads the contacts that match one MediaContactId. The filter key is the schema property
        ''' Name, not the MEDIA_CONTACT_ID column name.
        ''' </summary>
        Public Overridable Overloads Sub Fill(ByVal MediaContactId As Long) _
            Implements IAdvertisingMediaContacts.Fill
            ' Clears earlier criteria so that they do not combine with the id. Any filter a caller
            ' set before this call is lost.
            Me.Filter.Reset()
            ' The Long is turned into its string form, so 42 becomes "42", because the filter
            ' takes string values.
            Me.Filter.Add("MediaContactId", CStr(MediaContactId))
            ' Calls the parameterless Fill, which runs with the filter just built.
            Me.Fill()
        End Sub

        ''' <summary>
        ''' Returns Count - 1 after adding. This matches the new item's index only if the base
        ''' appends at the end; if the count goes from 4 to 5, the result is 4.
        ''' </summary>
        Public Overloads Function Add(ByVal Item As IAdvertisingMediaContact) As Integer _
            Implements IAdvertisingMediaContacts.Add
            MyBase.Add(DirectCast(Item, IBusinessObject))
            Return Me.Count - 1
        End Function

        ''' <summary>
        ''' Shadows hides the base AddNew so that callers get the typed interface; creation is left
        ''' to the base.
        ''' </summary>
        Public Shadows Function AddNew() As IAdvertisingMediaContact _
            Implements IAdvertisingMediaContacts.AddNew
            Return DirectCast(MyBase.AddNew(), IAdvertisingMediaContact)
        End Function

        ''' <summary>
        ''' Marks the object from BaseCreateNew as new by setting IsNewObjectFlag before returning
        ''' it. Unlike Add, nothing here puts the object into the list.
        ''' </summary>
        Public Overloads Function CreateNew() As IAdvertisingMediaContact _
            Implements IAdvertisingMediaContacts.CreateNew
            Dim newObject As IBusinessObject = MyBase.BaseCreateNew()
            newObject.IsNewObjectFlag = True
            Return DirectCast(newObject, IAdvertisingMediaContact)
        End Function

        ''' <summary>
        ''' Hands removal to the base after the cast. Whether an item missing from the list is
        ''' ignored or rejected is decided there.
        ''' </summary>
        Public Overloads Sub Remove(ByVal Item As IAdvertisingMediaContact) _
            Implements IAdvertisingMediaContacts.Remove
            MyBase.Remove(DirectCast(Item, IBusinessObject))
        End Sub

#End Region

#Region " Schemas "

        ''' <summary>
        ''' Each property info is configured in a With block and then added to the schema. The order
        ''' of the schema.Add calls fixes the order of properties in the schema.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()
            ' Local variables used to create the schema
            Dim pAddedBy As StringValuePropertyInfo
            Dim pAddedOn As DateValuePropertyInfo
            Dim pChangedBy As StringValuePropertyInfo
            Dim pChangedOn As DateValuePropertyInfo
            Dim pConcurrencyId As LongValuePropertyInfo
            Dim pContactCompany, pContactEmailAddress, pContactFax, pContactName, pContactPhone, pContactTitle As StringValuePropertyInfo
            Dim pContactTypeCode As CodePropertyInfo
            Dim pMediaCode As StringValuePropertyInfo
            Dim pMediaContactId As LongValuePropertyInfo
            Dim pOrganizationId, pOrganizationUnitId As StringValuePropertyInfo

            ' Create the schema
            Dim schema As ISchema = New Schema
            ' _ListInterface is set in InitializeClass; if it were still Nothing here, reading
            ' FullName would throw NullReferenceException.
            schema.Name = Me._ListInterface.FullName
            schema.ItemCaption = "Advertising Media Contact"
            ' The schema maps to a table rather than another object type, and every ColumnName
            ' below names a column of this table.
            schema.TableName = "ADV_MEDIA_CONTACT"
            schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

#Region "Property Infos"

            '  MediaContactId property info
            pMediaContactId = New LongValuePropertyInfo
            ' MediaContactId is the only property here given a KeyPosition (1). It is
            ' auto-numbered yet required, and limited to plus or minus 999,999,999,999 (twelve
            ' nines).
            With pMediaContactId
                .Name = "MediaContactId"
                .ColumnName = "MEDIA_CONTACT_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Media Contact ID"
                .Description = "This value property displays the media contract ID."
                .IsValueType = True
                .IsAutoNumbered = True
                .IsRequired = True
                .KeyPosition = 1
                .MinValue = -999999999999L
                .MaxValue = 999999999999L
                .AccessModifier = AccessModifiers.ReadWrite
                .TypeRef = "NUMERIC_ID"
            End With
            schema.Add(pMediaContactId)

            '  Organization Id property info
            pOrganizationId = New StringValuePropertyInfo
            ' The organization id is required, at most 8 characters, and has the ToUpper
            ' capitalization rule; its TypeRef "ORG" is shared with the org unit id.
            With pOrganizationId
                .Name = "OrganizationId"
                .ColumnName = "ORG_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Organization"
                .Description = "This value property displays the organization ID."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 8
                .Capitalization = CapitalizationRuleEnum.ToUpper
                .AccessModifier = AccessModifiers.ReadWrite
                .TypeRef = "ORG"
            End With
            schema.Add(pOrganizationId)

            '  Organization Unit Id property info
            pOrganizationUnitId = New StringValuePropertyInfo
            ' Same limits as the organization id: required, 8 characters at most, ToUpper rule,
            ' TypeRef "ORG".
            With pOrganizationUnitId
                .Name = "OrganizationUnitId"
                .ColumnName = "ORG_UNIT_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Org Unit"
                .Description = "This value property displays the Org Unit ID."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 8
                .Capitalization = CapitalizationRuleEnum.ToUpper
                .AccessModifier = AccessModifiers.ReadWrite
                .TypeRef = "ORG"
            End With
            schema.Add(pOrganizationUnitId)

            '  ContactName property info
            pContactName = New StringValuePropertyInfo
            ' The name, title and company fields are optional and capped at 80 characters, and all
            ' three share the FULL_NAME TypeRef.
            With pContactName
                .Name = "ContactName"
                .ColumnName = "CONTACT_NAME"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Contact Name"
                .Description = "This value property displays the contact's name."
                .IsValueType = True
                .MaxLength = 80
                .AccessModifier = AccessModifiers.ReadWrite
                .TypeRef = "FULL_NAME"
            End With
            schema.Add(pContactName)

            '  ContactTitle property info
            pContactTitle = New StringValuePropertyInfo
            With pContactTitle
                .Name = "ContactTitle"
                .ColumnName = "CONTACT_TITLE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Contact Title"
                .Description = "This value property displays the contact's title."
                .IsValueType = True
                .MaxLength = 80
                .AccessModifier = AccessModifiers.ReadWrite
                .TypeRef = "FULL_NAME"
            End With
            schema.Add(pContactTitle)

            '  ContactCompany property info
            pContactCompany = New StringValuePropertyInfo
            With pContactCompany
                .Name = "ContactCompany"
                .ColumnName = "CONTACT_COMPANY"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Company"
                .Description = "This vallue property displays the contact's company."
                .IsValueType = True
                .MaxLength = 80
                .AccessModifier = AccessModifiers.ReadWrite
                .TypeRef = "FULL_NAME"
            End With
            schema.Add(pContactCompany)

            '  ContactPhone property info
            pContactPhone = New StringValuePropertyInfo
            ' Phone and fax are optional, allow up to 100 characters and share the PHONE_NUMBER
            ' TypeRef, with no pattern check.
            With pContactPhone
                .Name = "ContactPhone"
                .ColumnName = "CONTACT_PHONE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Phone"
                .Description = "This value property displays the contact's phone number."
                .IsValueType = True
                .MaxLength = 100
                .AccessModifier = AccessModifiers.ReadWrite
                .TypeRef = "PHONE_NUMBER"
            End With
            schema.Add(pContactPhone)

            '  ContactFax property info
            pContactFax = New StringValuePropertyInfo
            With pContactFax
                .Name = "ContactFax"
                .ColumnName = "CONTACT_FAX"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Fax"
                .Description = "This value property displays the contact's fax number."
                .IsValueType = True
                .MaxLength = 100
                .AccessModifier = AccessModifiers.ReadWrite
                .TypeRef = "PHONE_NUMBER"
            End With
            schema.Add(pContactFax)

            '  ContactEmailAddress property info
            pContactEmailAddress = New StringValuePropertyInfo
            ' Email is the only property given a ValidationExpression, on top of its 100-character
            ' limit.
            With pContactEmailAddress
                .Name = "ContactEmailAddress"
                .ColumnName = "CONTACT_EMAIL_ADDRESS"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Email"
                .Description = "This value property displays the contact's email address."
                .IsValueType = True
                .MaxLength = 100
                .ValidationExpression = "^.+@[\w-]+\.\w+"
                .AccessModifier = AccessModifiers.ReadWrite
                .TypeRef = "EMAIL_ADDRESS"
            End With
            schema.Add(pContactEmailAddress)

            '  audit trail info 
            '    the audit trail values are stored as properties in the object so that
            '    authorized users control entering information into those values, however
            '    the business object sets the values during the save operations
            '  AddedBy property info
            pAddedBy = New StringValuePropertyInfo
            ' AddedBy is required, holds at most 20 characters and has the ToUpper rule. ChangedBy
            ' below has the same limits but is optional.
            With pAddedBy
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Added by"
                .Description = "This value property displays the name of the person who added " & _
                                "the record."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.ToUpper
                .AccessModifier = AccessModifiers.ReadWrite
                .TypeRef = "USER_ID"
            End With
            schema.Add(pAddedBy)

            '  AddedOn property info
            pAddedOn = New DateValuePropertyInfo
            ' AddedOn is a required DateTime, while ChangedOn below is not required.
            With pAddedOn
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(DateTime)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Added on"
                .Description = "This value property displays the date the record was added."
                .IsValueType = True
                .IsRequired = True
                .AccessModifier = AccessModifiers.ReadWrite
                .TypeRef = "datetime"
            End With
            schema.Add(pAddedOn)

            '  ChangedBy property info
            pChangedBy = New StringValuePropertyInfo
            ' Uses the same USER_ID TypeRef and 20-character limit as AddedBy, with IsRequired
            ' left unset.
            With pChangedBy
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Modified by"
                .Description = "This value property displays the name of the person who last " & _
                                "modified the record."
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.ToUpper
                .AccessModifier = AccessModifiers.ReadWrite
                .TypeRef = "USER_ID"
            End With
            schema.Add(pChangedBy)

            '  ChangedOn property info
            pChangedOn = New DateValuePropertyInfo
            ' ChangedOn has neither IsRequired nor a DefaultValue.
            With pChangedOn
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(DateTime)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Modified on"
                .Description = "This value property displays the date the record was last modified."
                .IsValueType = True
                .AccessModifier = AccessModifiers.ReadWrite
                .TypeRef = "datetime"
            End With
            schema.Add(pChangedOn)

            '  ConcurrencyId property info
            pConcurrencyId = New LongValuePropertyInfo
            ' ConcurrencyId is the only property given a DefaultValue (0), and it shares the
            ' twelve-nine range used by MediaContactId.
            With pConcurrencyId
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Concurrency ID"
                .Description = "This value property displays the concurrency ID."
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = 0
                .MinValue = -999999999999L
                .MaxValue = 999999999999L
                .AccessModifier = AccessModifiers.ReadWrite
                .TypeRef = "CONCURRENCY_ID"
            End With
            schema.Add(pConcurrencyId)

            '  Media Code property info
            pMediaCode = New StringValuePropertyInfo
            ' MediaCode is required and has the ToUpper rule, but unlike the other string
            ' properties it sets no MaxLength.
            With pMediaCode
                .Name = "MediaCode"
                .ColumnName = "MEDIA_CODE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Media"
                .Description = "This value property displays the media code."
                .IsValueType = True
                .IsRequired = True
                .Capitalization = CapitalizationRuleEnum.ToUpper
                .AccessModifier = AccessModifiers.ReadWrite
                .TypeRef = "CODE_CODE"
            End With
            schema.Add(pMediaCode)

            '  Contact Type Code code property info
            pContactTypeCode = New CodePropertyInfo
            ' ContactTypeCode is the only Code-typed property; its value type is AppCode rather
            ' than a primitive.
            With pContactTypeCode
                .Name = "ContactTypeCode"
                .ColumnName = "CONTACT_TYPE_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.Code
                .Type = GetType(AppCode)
                .Caption = "Contact Type"
                .Description = "This code property displays a list of Contact Type codes."
                .IsRequired = True
                .AccessModifier = AccessModifiers.ReadWrite
                ' The two CodeParameters pair the names Type and Subsystem with the values
                ' CONTACT_TYPE and ADV.
                .Parameters.Add( _
                  New CodeParameter("Type", "CONTACT_TYPE", False))
                .Parameters.Add( _
                  New CodeParameter("Subsystem", "ADV", False))
            End With
            schema.Add(pContactTypeCode)

#End Region

            'Add the completed schema to the list of schema
            Me.Schemas.Add(schema)

        End Sub

#End Region

#Region " Protected Property Descriptors "

        ''' <summary>
        ''' Shared and Shadows, so it is called on the class without an instance and hides any base
        ''' member of the same name. It returns binding metadata for the item type, not the list.
        ''' </summary>
        Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            ' get the item type for this list type
            Dim objItemType As Type = [Global].App.GetAPITypeForInterface(GetType(IAdvertisingMediaContact))

            ' determine if the item type has a static PropertyDescriptors method
            Dim objCreateMethod As System.Reflection.MethodInfo = _
              objItemType.GetMethod("PropertyDescriptors", _
                (System.Reflection.BindingFlags.FlattenHierarchy Or _
                 System.Reflection.BindingFlags.Static Or _
                 System.Reflection.BindingFlags.Public))

            ' if there is a public static PropertyDescriptors method then invoke it
            If objCreateMethod IsNot Nothing Then
                ' The target is Nothing because the method found is static, and the second Nothing
                ' passes no arguments. DirectCast throws if the call returns anything other than a
                ' PropertyDescriptorCollection.
                Return DirectCast(objCreateMethod.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
            Else
                ' if there is no public static PropertyDescriptors method then get the 
                ' property information through reflection
                Return System.ComponentModel.TypeDescriptor.GetProperties(objItemType)
            End If
        End Function

#End Region

    End Class

End Namespace
