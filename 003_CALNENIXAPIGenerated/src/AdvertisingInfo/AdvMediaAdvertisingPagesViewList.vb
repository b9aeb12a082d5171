' Holds the read-only rows of the ADV_MEDIA_ADV_PAGES_VW view, one per organization, organization
' unit and media code, each with classified and display ad page counts. InitializeClass names the
' collection and resolves the concrete list and item types from their interfaces. InitializeSchema
' then maps each property to its view column and key position. It reads _ListInterface, so it
' needs InitializeClass to have run first. Fill sets filter values by property name before the
' base Fill runs, and the typed Add, AddNew, CreateNew and Remove wrap base collection calls so
' callers deal with the item interface.
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports System.ComponentModel
Imports CALNENIX.Exceptions

Namespace AdvertisingInfo
    ''' <summary>
    ''' A collection of Adv Media Advertising Pages View objects
    ''' </summary>
    <Serializable>
    <ListBindable(true)>
    <Bindable(true)>
    <Description("A collection of Adv Media Advertising Pages View objects")>
    Public Class AdvMediaAdvertisingPagesViewList
    Inherits BusinessObjectCollection
        Implements CALNENIX.API.AdvertisingInfo.IAdvMediaAdvertisingPagesViewList

        Public Sub New()
            ' We need a default no args constructor when Using datasources. The designer will create an instance to host it's shadow class
            MyBase.New
        End Sub

        Public Sub New(ByVal OrgId as String, ByVal OrgUnitId as String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        Public Sub New(ByVal Name as String, ByVal ParentObject as IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        Public Sub New(ByVal info as System.Runtime.Serialization.SerializationInfo, ByVal context as System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        #Region "VB Custom Code Region"

        ''' <summary>
        ''' A name that is already non-empty is kept, so only an unnamed collection gets the schema
        ''' collection name.
        ''' </summary>
        Protected Overrides Sub InitializeClass()

            ' The following string value must match the collection name used in the Schema
            If Me.Name.Length = 0 THEN Me.Name = "AdvMediaAdvertisingPagesViewList"
            CALNENIXNamespace = NamespaceEnum.AdvertisingInfo
            _ListInterface = GetType(CALNENIX.API.AdvertisingInfo.IAdvMediaAdvertisingPagesViewList)
            ' Both concrete types come from App at run time rather than being fixed to these
            ' classes, so whatever type App maps each interface to is the one used.
            _ListType = App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(CALNENIX.API.AdvertisingInfo.IAdvMediaAdvertisingPagesView)
            _ItemType = App.GetAPITypeForInterface(_ItemInterface)
        End Sub

        Public Shadows ReadOnly Property Item(ByVal nIndex as Integer) as CALNENIX.API.AdvertisingInfo.IAdvMediaAdvertisingPagesView
            Get
                ' Any index outside 0 to Count - 1, negative included, gives Nothing instead of an
                ' exception; with 3 items, index 3 returns Nothing.
                If nIndex >= 0 and nIndex < Items.Count Then
                    Return CType(MyBase.Item(nIndex), CALNENIX.API.AdvertisingInfo.IAdvMediaAdvertisingPagesView)
                Else
                    Return Nothing
                End If
            End Get
        End Property

        #End Region

        ''' <summary>
        ''' Fill the collection with all items that match the specified parameters
        ''' </summary>
        Public Overridable Overloads Sub Fill(ByVal OrganizationId as String, ByVal OrganizationUnitId as String, ByVal MediaCode as String, ByVal ClassifiedAdPages as Decimal, ByVal DisplayAdPages as Decimal)

           ' Reset the filter parameters
           Me.Filter.Reset()
           ' Filter keys are property names, not column names. The Reset just above clears values
           ' from an earlier Fill so they do not narrow this one.
           Me.Filter.Add("OrganizationId", OrganizationId)
           Me.Filter.Add("OrganizationUnitId", OrganizationUnitId)
           Me.Filter.Add("MediaCode", MediaCode)
           ' CStr formats with the current culture, so 2.5 is passed as "2.5" or "2,5" depending
           ' on the locale.
           Me.Filter.Add("ClassifiedAdPages", CStr(ClassifiedAdPages))
           Me.Filter.Add("DisplayAdPages", CStr(DisplayAdPages))
           ' The parameterless base Fill runs the query with the filter built above.
           Me.Fill()
        End Sub

        ''' <summary>
        ''' Add a new Adv Media Advertising Pages View object to the collection that better matches the expected interfaces
        ''' </summary>
        Public Overloads Function Add(ByVal Item As CALNENIX.API.AdvertisingInfo.IAdvMediaAdvertisingPagesView) As Integer
            MyBase.Add(Item)
            ' The new item's index is taken as the last position, which holds because the base Add
            ' appends; adding to a list of 4 returns 4.
            Return Count - 1
        End Function

        ''' <summary>
        ''' Adds and returns a new Adv Media Advertising Pages View object and adds it to the collection
        ''' </summary>
        Public Overloads Function AddNew() As CALNENIX.API.AdvertisingInfo.IAdvMediaAdvertisingPagesView Implements CALNENIX.API.AdvertisingInfo.IAdvMediaAdvertisingPagesViewList.AddNew
           ' The cast reaches the BindingList AddNew, which creates the item and adds it to the
           ' list. Calling Me.AddNew() here would resolve to this same overload and recurse.
           Return CType(CType(Me, BindingList(Of IBusinessObject)).AddNew(), CALNENIX.API.AdvertisingInfo.IAdvMediaAdvertisingPagesView)
        End Function

        ''' <summary>
        ''' Creates a new Adv Media Advertising Pages View object but does NOT add it to the collection
        ''' </summary>
        Public Overloads Function CreateNew() As CALNENIX.API.AdvertisingInfo.IAdvMediaAdvertisingPagesView 
            ' BaseCreateNew builds an item without adding it to the list. The flag set next marks
            ' it as new, which it could not learn from being in the collection.
            Dim Item As IBusinessObject = MyBase.BaseCreateNew
            Item.IsNewObjectFlag = True
            Return CType(Item, CALNENIX.API.AdvertisingInfo.IAdvMediaAdvertisingPagesView)
        End Function

        ''' <summary>
        ''' Remove the specified Adv Media Advertising Pages View object from the collection (if present)
        ''' </summary>
        Public Overloads Sub Remove(ByVal Item As CALNENIX.API.AdvertisingInfo.IAdvMediaAdvertisingPagesView)
            MyBase.Remove(Item)
        End Sub

        #Region "Schema Definitions"

        Protected Overrides Sub InitializeSchema()

            Dim Schema As ISchema
            Schema = new Core.Schema()
            ' The schema is named after the list interface's full name, which InitializeClass set.
            schema.Name = _ListInterface.FullName
            schema.ItemCaption = "Adv Media Advertising Pages View"
            Schema.TableName = "ADV_MEDIA_ADV_PAGES_VW"
            ' The schema points at a database view, and every property below is declared ReadOnly
            ' to match.
            Schema.DatabaseObjectType = DatabaseObjectTypeEnum.View

            Dim pOrganizationId As New StringValuePropertyInfo()
            With pOrganizationId
            .Name = "OrganizationId"
            .ColumnName = "ORG_ID"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Organization Id"
            .Description = "This value property displays the organization ID."
            .IsValueType = True
            .IsRequired = True
            ' Key positions run 1 to 5: organization, unit, media code, classified pages, display
            ' pages. They hold regardless of the order the properties are added to the schema.
            .KeyPosition = 1
            ' Both organization IDs allow at most 8 characters and are upper-cased by the
            ' capitalization rule.
            .MaxLength = 8
            .Capitalization = CapitalizationRuleEnum.UpperCase
            .AccessModifier = Enumerations.AccessModifiers.ReadOnly
            .TypeRef = "ORG"
            End With
            Schema.Add(pOrganizationId)

            Dim pOrganizationUnitId As New StringValuePropertyInfo()
            With pOrganizationUnitId
            .Name = "OrganizationUnitId"
            .ColumnName = "ORG_UNIT_ID"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Organization Unit Id"
            .Description = "This value property displays the organization unit ID."
            .IsValueType = True
            .IsRequired = True
            .KeyPosition = 2
            .MaxLength = 8
            .Capitalization = CapitalizationRuleEnum.UpperCase
            .AccessModifier = Enumerations.AccessModifiers.ReadOnly
            .TypeRef = "ORG"
            End With
            Schema.Add(pOrganizationUnitId)
            Dim pClassifiedAdPages As New DecimalValuePropertyInfo()
            With pClassifiedAdPages
            .Name = "ClassifiedAdPages"
            .ColumnName = "CLASSIFIED_AD_PAGES"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Classified Ad Pages"
            .Description = "This value property displays the number of classified ad pages. "
            .IsValueType = True
            ' The two page counts are part of the key as well, so rows differing only in their
            ' counts count as distinct items.
            .KeyPosition = 4
            .AccessModifier = Enumerations.AccessModifiers.ReadOnly
            .TypeRef = "decimal"
            End With
            Schema.Add(pClassifiedAdPages)

            Dim pDisplayAdPages As New DecimalValuePropertyInfo()
            With pDisplayAdPages
            .Name = "DisplayAdPages"
            .ColumnName = "DISPLAY_AD_PAGES"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Display Ad Pages"
            .Description = "This value property displays the number of display ad pages."
            .IsValueType = True
            .KeyPosition = 5
            .AccessModifier = Enumerations.AccessModifiers.ReadOnly
            .TypeRef = "decimal"
            End With
            Schema.Add(pDisplayAdPages)

            Dim pMediaCode As New CodePropertyInfo()
            With pMediaCode
            .Name = "MediaCode"
            .ColumnName = "MEDIA_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.CodeProperty
            .Type = GetType(CALNENIX.API.Core.AppCode)
            .Caption = "Media Code"
            .Description = "This code property displays the Media code."
            .KeyPosition = 3
            .IsRequired = True
            .AccessModifier = Enumerations.AccessModifiers.ReadOnly
            ' The "Type" parameter limits MediaCode to codes of type "MEDIA".
            .Parameters.Add(New CodeParameter("Type", "MEDIA", False))
            End With
            Schema.Add(pMediaCode)
            ' The finished schema is registered with the base collection only after all five
            ' properties are added.
            MyBase.Schemas.Add(Schema)
        End Sub

        #End Region

        #Region "Shared Methods"

        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection

            Dim ObjectType As Type
            ObjectType = App.GetAPITypeForInterface(GetType(CALNENIX.API.AdvertisingInfo.IAdvMediaAdvertisingPagesView))
    
            ' FlattenHierarchy also finds a public Shared PropertyDescriptors declared on a base
            ' class of the resolved type.
            Dim SharedMethod As System.Reflection.MethodInfo = ObjectType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.FlattenHierarchy)
            ' If shared method not found, call the base class
            If SharedMethod Is Nothing Then
                ' With no such method, the standard TypeDescriptor list is returned, unfiltered
                ' and in no set order.
                Return TypeDescriptor.GetProperties(ObjectType)
            Else
                ' Nothing for both arguments invokes the Shared method with no parameters. When
                ' the resolved type is AdvMediaAdvertisingPagesView, this returns its bindable
                ' properties sorted by its MemberNames.
                Return CType(SharedMethod.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
            End If

        End Function

        #End Region

    End Class 
End Namespace
