' Holds a typed list of shopping cart item badge records on top of the shared business-object
' collection base. InitializeClass names the list and resolves the concrete list and item types
' from their interfaces through [Global].App. InitializeSchema then describes the
' WEB_SHOPPING_CART_ITEM_BADGE table column by column, and it reads _ListInterface, so
' InitializeClass must have run before it. The typed members cast to or forward from the base
' collection, so callers work only with the badge interface. Fill by id clears the shared Filter
' before adding its single condition and then loads through the base Fill.
Imports System.ComponentModel
Imports System.Reflection
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core

Namespace WebInfo

''' <summary>
''' Serializable pairs with the (SerializationInfo, StreamingContext) constructor below, which
''' rebuilds the list from stored data; the bindable attributes let data-binding controls treat the
''' instance as a list source.
''' </summary>
<Serializable(), ListBindable(True), Bindable(True)> _
<Description("A collection of Web Shopping Cart Item Badge objects")> _
Public Class WebShoppingCartItemBadges
    Inherits BusinessObjectCollection
    Implements API.WebInfo.IWebShoppingCartItemBadges

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Hands the organization and unit ids straight to the base, which decides how they scope the
    ''' list.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Builds the list as a named member of a parent business object; the name given here is kept
    ''' by InitializeClass because it is not empty.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As API.Core.IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Keeps the standard deserialization constructor signature and passes the stored data to the
    ''' base; removing it breaks rebuilding a serialized instance.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub

    Protected Overrides Sub InitializeClass()
        ' Only an empty name gets the default, so a name already set, for example through the
        ' (Name, ParentObject) constructor, survives.
        If Name.Length = 0 Then Name = "WebShoppingCartItemBadges"
        CALNENIXNamespace = Enumerations.NamespaceEnum.WebInfo
        _ListInterface = GetType(API.WebInfo.IWebShoppingCartItemBadges)
        ' The concrete list and item classes are found at runtime from their interfaces rather
        ' than referenced directly, so this class never names the item implementation.
        _ListType = [Global].App.GetAPITypeForInterface(_ListInterface)
        _ItemInterface = GetType(API.WebInfo.IWebShoppingCartItemBadge)
        _ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)
    End Sub

    ''' <summary>
    ''' Shadows hides the untyped base Item, so callers indexing through this class get the badge
    ''' interface without casting.
    ''' </summary>
    Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As API.WebInfo.IWebShoppingCartItemBadge Implements API.WebInfo.IWebShoppingCartItemBadges.Item
        Get
            ' Out-of-range indexes return Nothing instead of raising. With three items, indexes 0
            ' to 2 return items, while 3 or -1 fall through to Nothing.
            If nIndex >= 0 And nIndex < Items.Count Then
                Return DirectCast(MyBase.Item(nIndex), API.WebInfo.IWebShoppingCartItemBadge)
            End If
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Resetting first drops any conditions left from earlier fills, so only the id condition
    ''' applies. The id is passed as text, for example 42 becomes "42", and the parameterless Fill
    ''' then loads with that filter.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal WebShoppingCartItemBadgeId As Long) Implements API.WebInfo.IWebShoppingCartItemBadges.Fill
        Filter.Reset()
        Filter.Add("WebShoppingCartItemBadgeId", CStr(WebShoppingCartItemBadgeId))
        Fill()
    End Sub

    Public Function Add(ByVal Item As API.WebInfo.IWebShoppingCartItemBadge) As Integer Implements API.WebInfo.IWebShoppingCartItemBadges.Add
        ' The returned Count - 1 is the new item's position when the base appends at the end. For
        ' example, adding to a two-item list returns 2.
        MyBase.Add(Item)
        Return Count - 1
    End Function

    Public Shadows Function AddNew() As API.WebInfo.IWebShoppingCartItemBadge Implements API.WebInfo.IWebShoppingCartItemBadges.AddNew
        ' The base creates and adds the item, and the cast exposes it as the badge interface; an
        ' item not implementing that interface raises InvalidCastException here.
        Return DirectCast(MyBase.AddNew(), API.WebInfo.IWebShoppingCartItemBadge)
    End Function

    Public Shadows Function CreateNew() As API.WebInfo.IWebShoppingCartItemBadge Implements API.WebInfo.IWebShoppingCartItemBadges.CreateNew
        ' Unlike AddNew, this goes through BaseCreateNew and marks the result with IsNewObjectFlag
        ' before returning it, so later saves can treat it as a record not yet in the table.
        Dim item As IBusinessObject = MyBase.BaseCreateNew()
        item.IsNewObjectFlag = True
        Return DirectCast(item, API.WebInfo.IWebShoppingCartItemBadge)
    End Function

    Public Sub Remove(ByVal Item As API.WebInfo.IWebShoppingCartItemBadge) Implements API.WebInfo.IWebShoppingCartItemBadges.Remove
        MyBase.Remove(Item)
    End Sub

    ''' <summary>
    ''' Builds one schema and fills it with a property-info object for each column, added in
    ''' declaration order, then registers it with Schemas at the end. Schema.Name uses
    ''' _ListInterface, which is set in InitializeClass.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
        Dim schema As ISchema
        schema = New Schema
        schema.Name = _ListInterface.FullName
        schema.ItemCaption = "Web Shopping Cart Item Badge"
        schema.TableName = "WEB_SHOPPING_CART_ITEM_BADGE"
        ' CBool("False") evaluates to False, so the primary search group is switched off.
        schema.UsePrimarySearchGroup = CBool("False")
        schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

        ' These four variables are reused for every column, but each column gets a fresh New
        ' instance, so objects already added to the schema are not overwritten.
        Dim p As LongValuePropertyInfo
        Dim pBoundedString As StringValuePropertyInfo
        Dim pDate As DateValuePropertyInfo
        Dim pCode As CodePropertyInfo

        p = New LongValuePropertyInfo
        With p
            .Name = "WebShoppingCartItemBadgeId"
            .ColumnName = "WEB_SHOPPING_CART_ITEM_BADGE_ID"
            .Type = GetType(Int64)
            .PropertyType = Enumerations.PropertyTypeEnum.NormalProperty
            .Caption = "Web Shopping Cart Item Badge Id"
            .Description = "Web Shopping Cart Item Badge Id"
            .IsValueType = True
            ' The id is the only key column (KeyPosition 1) and is auto-numbered, with the number
            ' generated upfront rather than after insert.
            .IsAutoNumbered = True
            .IsNumberGeneratedUpfront = True
            .IsRequired = True
            .KeyPosition = 1
            .PropertySequenceNumber = 1
            .MinValue = 0
            ' 9999999999 has ten digits and exceeds Int32, which is why the column is Int64; valid
            ' ids run from 0 to 9999999999.
            .MaxValue = 9999999999
            .AccessModifier = Enumerations.AccessModifiers.ReadAccess
            .TypeRef = "NUMERIC_ID"
        End With
        schema.Add(p)

        ' The parent cart item id is required but, unlike the badge id, is not auto-numbered or
        ' part of the key.
        p = New LongValuePropertyInfo
        With p
            .Name = "WebShoppingCartItemId"
            .ColumnName = "WEB_SHOPPING_CART_ITEM_ID"
            .Type = GetType(Int64)
            .PropertyType = Enumerations.PropertyTypeEnum.NormalProperty
            .Caption = "Web Shopping Cart Item Id"
            .Description = "Web Shopping Cart Item Id"
            .IsValueType = True
            .IsRequired = True
            .MinValue = 0
            .MaxValue = 9999999999
            .AccessModifier = Enumerations.AccessModifiers.ReadAccess
            .TypeRef = "NUMERIC_ID"
        End With
        schema.Add(p)

        pBoundedString = New StringValuePropertyInfo
        With pBoundedString
            .Name = "FullName"
            .ColumnName = "FULL_NAME"
            .Type = GetType(System.String)
            .PropertyType = Enumerations.PropertyTypeEnum.NormalProperty
            .Caption = "Full Name"
            .Description = "Full Name"
            .IsValueType = True
            .IsRequired = True
            ' Full name is the only required name column and allows up to 80 characters; first,
            ' last and nick names below are optional with 40 each.
            .MaxLength = 80
            .AccessModifier = Enumerations.AccessModifiers.ReadAccess
            .TypeRef = "FULL_NAME"
        End With
        schema.Add(pBoundedString)

        pBoundedString = New StringValuePropertyInfo
        With pBoundedString
            .Name = "FirstName"
            .ColumnName = "FIRST_NAME"
            .Type = GetType(System.String)
            .PropertyType = Enumerations.PropertyTypeEnum.NormalProperty
            .Caption = "First Name"
            .Description = "First Name"
            .IsValueType = True
            .MaxLength = 40
            .AccessModifier = Enumerations.AccessModifiers.ReadAccess
            .TypeRef = "varchar"
        End With
        schema.Add(pBoundedString)

        pBoundedString = New StringValuePropertyInfo
        With pBoundedString
            .Name = "CompanyName"
            .ColumnName = "COMPANY_NAME"
            .Type = GetType(System.String)
            .PropertyType = Enumerations.PropertyTypeEnum.NormalProperty
            .Caption = "Company Name"
            .Description = "Company Name"
            .IsValueType = True
            .MaxLength = 60
            ' FirstLetter capitalization applies to company name and city, while state, country
            ' code and the user columns use Uppercase.
            .Capitalization = Enumerations.CapitalizationRuleEnum.FirstLetter
            .AccessModifier = Enumerations.AccessModifiers.ReadAccess
            .TypeRef = "COMPANY_NAME"
        End With
        schema.Add(pBoundedString)

        pBoundedString = New StringValuePropertyInfo
        With pBoundedString
            .Name = "City"
            .ColumnName = "CITY"
            .Type = GetType(System.String)
            .PropertyType = Enumerations.PropertyTypeEnum.NormalProperty
            .Caption = "City"
            .Description = "City"
            .IsValueType = True
            .MaxLength = 40
            .Capitalization = Enumerations.CapitalizationRuleEnum.FirstLetter
            .AccessModifier = Enumerations.AccessModifiers.ReadAccess
            .TypeRef = "ADDRESS_CITY"
        End With
        schema.Add(pBoundedString)


        pBoundedString = New StringValuePropertyInfo
        With pBoundedString
            .Name = "State"
            .ColumnName = "STATE"
            .Type = GetType(System.String)
            .PropertyType = Enumerations.PropertyTypeEnum.NormalProperty
            .Caption = "State"
            .Description = "State"
            .IsValueType = True
            .MaxLength = 40
            .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
            .AccessModifier = Enumerations.AccessModifiers.ReadAccess
            .TypeRef = "STATE_CODE"
        End With
        schema.Add(pBoundedString)

        pBoundedString = New StringValuePropertyInfo
        With pBoundedString
            .Name = "PostalCode"
            .ColumnName = "POSTAL_CODE"
            .Type = GetType(System.String)
            .PropertyType = Enumerations.PropertyTypeEnum.NormalProperty
            .Caption = "Postal"
            .Description = "Postal"
            .IsValueType = True
            .MaxLength = 15
            .AccessModifier = Enumerations.AccessModifiers.ReadAccess
            .TypeRef = "POSTAL_CODE"
        End With
        schema.Add(pBoundedString)

        pBoundedString = New StringValuePropertyInfo
        With pBoundedString
            .Name = "AddedBy"
            .ColumnName = "ADDOPER"
            .Type = GetType(System.String)
            .PropertyType = Enumerations.PropertyTypeEnum.NormalProperty
            .Caption = "Added By"
            .Description = "Added By"
            .IsValueType = True
            .IsRequired = True
            ' The default is the literal text "user_name"; any substitution of the actual user
            ' happens outside this schema.
            .DefaultValue = "user_name"
            .MaxLength = 20
            .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
            .AccessModifier = Enumerations.AccessModifiers.ReadAccess
            .TypeRef = "USER_ID"
        End With
        schema.Add(pBoundedString)

        pDate = New DateValuePropertyInfo
        With pDate
            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(System.DateTime)
            .PropertyType = Enumerations.PropertyTypeEnum.NormalProperty
            .Caption = "Added On"
            .Description = "Added On"
            .IsValueType = True
            .IsRequired = True
            ' Date.Today.Date is evaluated each time InitializeSchema runs, so the default is the
            ' date when the schema is built, not when a row is inserted.
            .DefaultValue = Date.Today.Date
            .AccessModifier = Enumerations.AccessModifiers.ReadAccess
            .TypeRef = "datetime"
        End With
        schema.Add(pDate)

        pBoundedString = New StringValuePropertyInfo
        With pBoundedString
            .Name = "ChangedBy"
            .ColumnName = "MODOPER"
            .Type = GetType(System.String)
            .PropertyType = Enumerations.PropertyTypeEnum.NormalProperty
            .Caption = "Changed By"
            .Description = "Changed By"
            .IsValueType = True
            .MaxLength = 20
            .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
            .AccessModifier = Enumerations.AccessModifiers.ReadAccess
            .TypeRef = "USER_ID"
        End With
        schema.Add(pBoundedString)

        ' The ChangedBy and ChangedOn columns have no defaults and are not required, unlike their
        ' Added counterparts, so new rows may leave them empty.
        pDate = New DateValuePropertyInfo
        With pDate
            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            .Type = GetType(System.DateTime)
            .PropertyType = Enumerations.PropertyTypeEnum.NormalProperty
            .Caption = "Changed On"
            .Description = "Changed On"
            .IsValueType = True
            .AccessModifier = Enumerations.AccessModifiers.ReadAccess
            .TypeRef = "datetime"
        End With
        schema.Add(pDate)

        pBoundedString = New StringValuePropertyInfo
        With pBoundedString
            .Name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"
            .Type = GetType(System.String)
            .PropertyType = Enumerations.PropertyTypeEnum.NormalProperty
            .Caption = "Concurrency Id"
            .Description = "Concurrency Id"
            .IsValueType = True
            .IsRequired = True
            ' Concurrency id is stored as text with default "0" and a limit of 9 characters,
            ' rather than as a number.
            .DefaultValue = "0"
            .MaxLength = 9
            .AccessModifier = Enumerations.AccessModifiers.ReadAccess
            .TypeRef = "CONCURRENCY_ID"
        End With
        schema.Add(pBoundedString)

        pBoundedString = New StringValuePropertyInfo
        With pBoundedString
            .Name = "LastName"
            .ColumnName = "LAST_NAME"
            .Type = GetType(System.String)
            .PropertyType = Enumerations.PropertyTypeEnum.NormalProperty
            .Caption = "Last Name"
            .Description = "LastName"
            .IsValueType = True
            .MaxLength = 40
            .AccessModifier = Enumerations.AccessModifiers.ReadAccess
            .TypeRef = "varchar"
        End With
        schema.Add(pBoundedString)

        pBoundedString = New StringValuePropertyInfo
        With pBoundedString
            .Name = "NickName"
            .ColumnName = "NICK_NAME"
            .Type = GetType(System.String)
            .PropertyType = Enumerations.PropertyTypeEnum.NormalProperty
            .Caption = "Nick Name"
            .Description = "NickName"
            .IsValueType = True
            .MaxLength = 40
            .AccessModifier = Enumerations.AccessModifiers.ReadAccess
            .TypeRef = "varchar"
        End With
        schema.Add(pBoundedString)

        pBoundedString = New StringValuePropertyInfo
        With pBoundedString
            .Name = "JobTitle"
            .ColumnName = "JOB_TITLE"
            .Type = GetType(System.String)
            .PropertyType = Enumerations.PropertyTypeEnum.NormalProperty
            .Caption = "Job Title"
            .Description = "JobTitle"
            .IsValueType = True
            .MaxLength = 80
            .AccessModifier = Enumerations.AccessModifiers.ReadAccess
            .TypeRef = "varchar"
        End With
        schema.Add(pBoundedString)


        pBoundedString = New StringValuePropertyInfo
        With pBoundedString
            .Name = "CountryCode"
            .ColumnName = "COUNTRY_CODE"
            .Type = GetType(System.String)
            .PropertyType = Enumerations.PropertyTypeEnum.NormalProperty
            .Caption = "Country"
            ' Country code and rate description carry empty descriptions; only their captions
            ' identify them.
            .Description = ""
            .IsValueType = True
            .MaxLength = 5
            .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
            .AccessModifier = Enumerations.AccessModifiers.ReadAccess
            .TypeRef = "COUNTRY_CODE"
        End With
        schema.Add(pBoundedString)

        pBoundedString = New StringValuePropertyInfo
        With pBoundedString
            .Name = "RateCodeDescription"
            .ColumnName = "RATE_CODE_DESCRIPTION"
            .Type = GetType(System.String)
            .PropertyType = Enumerations.PropertyTypeEnum.NormalProperty
            .Caption = "Rate Description"
            .Description = ""
            .IsValueType = True
            .MaxLength = 40
            .AccessModifier = Enumerations.AccessModifiers.ReadAccess
            .TypeRef = "varchar"
        End With
        schema.Add(pBoundedString)


        ' The badge type is a code property typed as AppCode. Its Subsystem and Type parameters
        ' pick which code list the value must come from.
        pCode = New CodePropertyInfo
        With pCode
            .Name = "BadgeTypeCode"
            .ColumnName = "BADGE_TYPE_CODE"
            .IsValueType = True
            .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
            .Type = GetType(AppCode)
            .Caption = "Badge Type"
            .Description = "Badge Type"
            .IsRequired = True
            .AccessModifier = Enumerations.AccessModifiers.ReadAccess
            .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "MTG", False))
            .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "BADGE_TYPE", False))
        End With
        schema.Add(pCode)
        ' The schema is registered only after every column has been added, so the base never sees
        ' a partial column set.
        Schemas.Add(schema)

    End Sub

    ''' <summary>
    '''	Provides property descriptor for the control's designer
    ''' </summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
        ' Resolves the badge item class the same way InitializeClass does, so the designer
        ' describes the concrete item rather than the collection.
        Dim t As Type = [Global].App.GetAPITypeForInterface(GetType(API.WebInfo.IWebShoppingCartItemBadge))
        Dim m As MethodInfo = _
          t.GetMethod("PropertyDescriptors", _
          BindingFlags.Public Or _
          BindingFlags.Static Or _
          BindingFlags.FlattenHierarchy)
        ' FlattenHierarchy lets an inherited public static PropertyDescriptors count. When none
        ' exists, the reflected properties of the item type are returned instead.
        If m Is Nothing Then
            Return TypeDescriptor.GetProperties(t)
        Else
            ' Invoked with no target and no arguments because the method found is static and
            ' parameterless; its result is cast to PropertyDescriptorCollection.
            Return DirectCast(m.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
        End If
    End Function
End Class
End Namespace
