' Provides the collection of subscription postal zone master objects and describes, in code, the
' table schema they map to. InitializeClass names the list and resolves the list and item
' interfaces to concrete API types. InitializeSchema then builds the schema from _ListInterface,
' so it relies on InitializeClass having run first. Fill narrows the base query by the three code
' keys before loading, and the typed Item, Add, AddNew, CreateNew and Remove members wrap the base
' collection behind the master interface. The schema links each master to its detail list by the
' same three codes that form its key.
Imports CALNENIX.API.Core
Imports System.Reflection
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports CALNENIX.API.SubscriptionInfo

Namespace SubscriptionInfo
    <Serializable(), Description("A collection of SubscriptionPostalZoneMaster objects."), ListBindable(True), Bindable(True)> _
    Public Class SubscriptionPostalZoneMasters
        Inherits CALNENIX.API.Core.BusinessObjectCollection
        Implements CALNENIX.API.SubscriptionInfo.ISubscriptionPostalZoneMasters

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
            ' Keeps a name that is already set and only supplies the default when Name has length
            ' zero.
            If Me.Name.Length = 0 Then
                Me.Name = "SubscriptionPostalZoneMasters"
            End If
            Me.CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.SubscriptionInfo
            ' Records both the interfaces and the concrete types App maps them to.
            ' InitializeSchema reads _ListInterface, and PropertyDescriptors repeats the same
            ' interface-to-type mapping for items.
            _ListInterface = GetType(ISubscriptionPostalZoneMasters)
            _ListType = App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(ISubscriptionPostalZoneMaster)
            _ItemType = App.GetAPITypeForInterface(_ItemInterface)
        End Sub
        Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.SubscriptionInfo.ISubscriptionPostalZoneMaster Implements CALNENIX.API.SubscriptionInfo.ISubscriptionPostalZoneMasters.Item
            Get
                ' Out-of-range indexes return Nothing instead of raising an error. With three
                ' items, indexes 0 to 2 go to the base, while 3 or -1 give Nothing. And evaluates
                ' both comparisons, which does no harm here since neither has side effects.
                If nIndex >= 0 And nIndex < Me.Items.Count Then
                    Return MyBase.Item(nIndex)
                End If
                Return Nothing
            End Get
        End Property
        ''' <summary>
        ''' Parameters arrive as ship-via, country, location, but the filters are added by name, so
        ''' that difference in order does not mix up the values.
        ''' </summary>
        Public Overridable Overloads Sub Fill(ByVal ShipViaCode As String, ByVal ShipCountryCode As String, ByVal ShipLocationCode As String) Implements CALNENIX.API.SubscriptionInfo.ISubscriptionPostalZoneMasters.Fill
            ' Reset clears earlier conditions first, so a second Fill call does not combine its
            ' codes with those from the first.
            Me.Filter.Reset()
            Me.Filter.Add("ShipViaCode", ShipViaCode)
            Me.Filter.Add("ShipLocationCode", ShipLocationCode)
            Me.Filter.Add("ShipCountryCode", ShipCountryCode)
            ' The parameterless base Fill then loads the items matching the filter just built.
            Me.Fill()
        End Sub
        Public Overloads Function Add(ByVal Item As CALNENIX.API.SubscriptionInfo.ISubscriptionPostalZoneMaster) As Integer Implements CALNENIX.API.SubscriptionInfo.ISubscriptionPostalZoneMasters.Add
            ' Returns Count - 1 read after the add, which is the last position, so adding to an
            ' empty list returns 0.
            MyBase.Add(Item)
            Return (Me.Count - 1)
        End Function
        Public Overloads Function AddNew() As CALNENIX.API.SubscriptionInfo.ISubscriptionPostalZoneMaster Implements CALNENIX.API.SubscriptionInfo.ISubscriptionPostalZoneMasters.AddNew
            ' Casts the base result to the master interface, so an object of another type would
            ' fail the cast here.
            Return CType(MyBase.AddNew, CALNENIX.API.SubscriptionInfo.ISubscriptionPostalZoneMaster)
        End Function
        Public Overloads Function CreateNew() As CALNENIX.API.SubscriptionInfo.ISubscriptionPostalZoneMaster Implements CALNENIX.API.SubscriptionInfo.ISubscriptionPostalZoneMasters.CreateNew
            ' Creates the item through the base and sets IsNewObjectFlag before returning it,
            ' marking it as a new object.
            Dim Item As CALNENIX.API.Core.IBusinessObject = MyBase.BaseCreateNew()
            Item.IsNewObjectFlag = True
            Return Item
        End Function
        Public Overloads Sub Remove(ByVal Item As CALNENIX.API.SubscriptionInfo.ISubscriptionPostalZoneMaster) Implements CALNENIX.API.SubscriptionInfo.ISubscriptionPostalZoneMasters.Remove
            MyBase.Remove(Item)
        End Sub

        ''' <summary>
        ''' Describes the SUB_POSTAL_ZONE_MASTER table property by property. Each info object maps a
        ''' property name to a column, type, caption and rules, and is added to the schema before
        ''' the schema is registered in Schemas.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()
            Dim Schema As CALNENIX.API.Core.ISchema = New CALNENIX.API.Core.Schema
            ' Uses _ListInterface from InitializeClass, so that method must have run first or
            ' FullName is read from Nothing.
            Schema.Name = _ListInterface.FullName
            Schema.ItemCaption = "Subscription Postal Zone Master"
            Schema.TableName = "SUB_POSTAL_ZONE_MASTER"
            Schema.DatabaseObjectType = CALNENIX.API.Core.DatabaseObjectTypeEnum.Table
            Dim p As CALNENIX.API.Core.StringValuePropertyInfo
            p = New CALNENIX.API.Core.StringValuePropertyInfo
            With p
                ' AddedBy is marked required while ChangedBy is not, and both user fields are
                ' limited to 20 characters and fully capitalised.
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Added by"
                .Description = "This value property displays the name of the person who added the record."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 20
                .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.CapAll
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "USER_ID"
            End With
            Schema.Add(p)
            Dim pd As CALNENIX.API.Core.DateValuePropertyInfo
            pd = New CALNENIX.API.Core.DateValuePropertyInfo
            With pd
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(Date)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Added on"
                .Description = "This value property displays the date the record was added."
                .IsValueType = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "datetime"
            End With
            Schema.Add(pd)
            Dim ps As CALNENIX.API.Core.StringValuePropertyInfo
            ps = New CALNENIX.API.Core.StringValuePropertyInfo
            With ps
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Modified by"
                .Description = "This value property displays the name of the person who last modified the record."
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.CapAll
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "USER_ID"
            End With
            Schema.Add(ps)
            Dim pds As CALNENIX.API.Core.DateValuePropertyInfo
            pds = New CALNENIX.API.Core.DateValuePropertyInfo
            With pds
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(Date)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Modified on"
                .Description = "This value property displays the date the record was last modified."
                .IsValueType = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "datetime"
            End With
            Schema.Add(pds)
            Dim pl As CALNENIX.API.Core.LongValuePropertyInfo
            pl = New CALNENIX.API.Core.LongValuePropertyInfo
            With pl
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(Long)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Concurrency ID"
                .Description = "This value property displays the concurrency ID."
                .IsValueType = True
                ' ConcurrencyId is bounded from 0 to 999999999999, twelve digits, which fits
                ' within Long.
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "CONCURRENCY_ID"
            End With
            Schema.Add(pl)
            Dim pc As CALNENIX.API.Core.CodePropertyInfo
            pc = New CALNENIX.API.Core.CodePropertyInfo
            With pc
                .Name = "ShipViaCode"
                .ColumnName = "SHIP_VIA_CODE"
                .IsValueType = True
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Code
                .Type = GetType(CALNENIX.API.Core.AppCode)
                .Caption = "Ship-Via"
                .Description = "This code property displays the Ship-Via code."
                ' Key positions order the three code keys as ship-via 1, ship country 2 and ship
                ' location 3, which differs from the order they are declared in this method.
                .KeyPosition = 1
                .IsRequired = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
                ' Ship-via codes are drawn from the ORD subsystem's SHIP_VIA type, while ship
                ' locations use SUB and SHIP_LOCATION, and ship country uses CountryCode with no
                ' parameters.
                .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "ORD", False))
                .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "SHIP_VIA", False))
            End With
            Schema.Add(pc)
            Dim pc1 As CALNENIX.API.Core.CodePropertyInfo
            pc1 = New CALNENIX.API.Core.CodePropertyInfo
            With pc1
                .Name = "ShipLocationCode"
                .ColumnName = "SHIP_LOCATION_CODE"
                .IsValueType = True
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Code
                .Type = GetType(CALNENIX.API.Core.AppCode)
                .Caption = "Ship Location"
                .Description = "This code property displays the Shipping Location code."
                .KeyPosition = 3
                .IsRequired = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
                .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "SUB", False))
                .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "SHIP_LOCATION", False))
            End With
            Schema.Add(pc1)
            Dim pc2 As CALNENIX.API.Core.CodePropertyInfo
            pc2 = New CALNENIX.API.Core.CodePropertyInfo
            With pc2
                .Name = "ShipCountryCode"
                .ColumnName = "SHIP_COUNTRY_CODE"
                .IsValueType = True
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Code
                .Type = GetType(CALNENIX.API.Core.CountryCode)
                .Caption = "Ship Country"
                .Description = "This code property displays the Shipping Country code."
                .KeyPosition = 2
                .IsRequired = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
            End With
            Schema.Add(pc2)
            Dim pl1 As CALNENIX.API.Core.ListPropertyInfo
            pl1 = New CALNENIX.API.Core.ListPropertyInfo
            With pl1
                ' Details has no column and links to the detail collection instead.
                .Name = "Details"
                .Type = GetType(CALNENIX.API.SubscriptionInfo.ISubscriptionPostalZoneDetails)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
                .Caption = ""
                .Description = "This list property displays the details."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.SubscriptionInfo.ISubscriptionPostalZoneDetails)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                ' Each pair matches a master code to the detail property of the same name, the
                ' three key codes the detail class also exposes, with ClonedObjects as the
                ' propagation flag.
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("ShipViaCode", "ShipViaCode", True, CALNENIX.Enumerations.ValuePropogationFlags.ClonedObjects))
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("ShipCountryCode", "ShipCountryCode", True, CALNENIX.Enumerations.ValuePropogationFlags.ClonedObjects))
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("ShipLocationCode", "ShipLocationCode", True, CALNENIX.Enumerations.ValuePropogationFlags.ClonedObjects))
                .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.ParentChild
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
            End With
            Schema.Add(pl1)
            ' Registers the finished schema only after every property has been added.
            Schemas.Add(Schema)
        End Sub
#Region "Property Translation Functions"
        ''' <summary>
        ''' Returns descriptors for the item type rather than the collection itself.
        ''' </summary>
        Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection
            Dim apiType As Type = App.GetAPITypeForInterface(GetType(ISubscriptionPostalZoneMaster))
            ' Looks for a public shared PropertyDescriptors on the concrete item type, including
            ' ones declared on its base types through FlattenHierarchy. An item class with its own
            ' sorted version, as in the detail class, is therefore used in preference to plain
            ' reflection.
            Dim method As MethodInfo = apiType.GetMethod("PropertyDescriptors", BindingFlags.Static Or BindingFlags.Public Or BindingFlags.FlattenHierarchy)
            If method Is Nothing Then
                ' With no such method, falls back to TypeDescriptor, which returns the type's
                ' properties without the sorting or Bindable filtering a shared method could
                ' apply.
                Return TypeDescriptor.GetProperties(apiType)
            Else
                ' Invoked with Nothing as target because the method is shared, and with no
                ' arguments.
                Return method.Invoke(Nothing, Nothing)
            End If
        End Function
#End Region

    End Class

End Namespace
