' Holds a typed list of subscription audit region detail records on top of
' BusinessObjectCollection, and describes how each record maps to the SUB_AUDIT_REGION_DETAIL
' table. InitializeClass looks up the concrete list and item types from their interfaces, and
' InitializeSchema registers the column, code-lookup and relation metadata that the base
' collection works from. Fill turns four codes into filter entries and then loads through the base
' Fill. The typed Add, AddNew, CreateNew, Remove and Item members forward to the base collection
' and cast the results to ISubscriptionAuditRegionDetail. The shared PropertyDescriptors function
' gets its binding descriptors from the resolved item type.
Option Strict On
Option Explicit On

Imports System.ComponentModel
Imports System.Reflection
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.SubscriptionInfo
Imports CALNENIX.Enumerations

Namespace SubscriptionInfo

    <Serializable>
    <ListBindable(True)>
    <Bindable(True)>
    <Description("A collection of Subscription Audit Region Detail objects")>
    Partial Public Class SubscriptionAuditRegionDetails
        Inherits BusinessObjectCollection
        Implements ISubscriptionAuditRegionDetails


#Region " CONSTRUCTOR "

        ''' <summary>
        ''' Each constructor only forwards its arguments to the matching BusinessObjectCollection
        ''' constructor and adds no state of its own.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' The serialization constructor goes with the Serializable attribute and passes the stored
        ''' data straight to the base.
        ''' </summary>
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

        ''' <summary>
        ''' Keeps a name already held in Name and applies the default only when Name is an empty
        ''' string.
        ''' </summary>
        Protected Overrides Sub InitializeClass()
            If Me.Name.Length = 0 Then Me.Name = "SubscriptionAuditRegionDetails"
            Me.CALNENIXNamespace = NamespaceEnum.SubscriptionInfo
            Me._ListInterface = GetType(ISubscriptionAuditRegionDetails)
            ' The list and item types are looked up from the interfaces at run time, so App
            ' decides which concrete classes the collection builds and holds.
            Me._ListType = App.GetAPITypeForInterface(Me._ListInterface)
            Me._ItemInterface = GetType(ISubscriptionAuditRegionDetail)
            Me._ItemType = App.GetAPITypeForInterface(Me._ItemInterface)
        End Sub

#End Region 'CONSTRUCTOR

#Region " PROPERTY GROUPS "


#End Region 'PROPERTY GROUPS

#Region " PROPERTIES "


#End Region 'PROPERTIES

#Region " CHILD LISTS "


#End Region 'CHILD LISTS

#Region " METHODS "

        ''' <summary>
        ''' Gives Nothing for an index outside the list instead of throwing; with 3 items, indexes 0
        ''' to 2 return items and -1 or 3 return Nothing.
        ''' </summary>
        Default Public Shadows ReadOnly Property Item(nIndex As Integer) As ISubscriptionAuditRegionDetail Implements ISubscriptionAuditRegionDetails.Item
            Get
                If (nIndex >= 0 And nIndex < Me.Items.Count) Then
                    Return DirectCast(MyBase.Item(nIndex), ISubscriptionAuditRegionDetail)
                Else
                    Return Nothing
                End If
            End Get
        End Property


        ''' <summary>
        ''' The arguments come in the order agency, region, country, state, but the filter receives
        ''' them as agency, country, state, region, so callers must pass the region code second.
        ''' </summary>
        Public Overridable Overloads Sub Fill(ByVal AuditAgencyCode As String, ByVal AuditRegionCode As String, ByVal CountryCode As String, ByVal StateCode As String) Implements ISubscriptionAuditRegionDetails.Fill
            ' Clears the earlier criteria so that repeated calls replace the filter instead of
            ' adding to it.
            Me.Filter.Reset()
            Me.Filter.Add("AuditAgencyCode", AuditAgencyCode)
            Me.Filter.Add("CountryCode", CountryCode)
            Me.Filter.Add("StateCode", StateCode)
            Me.Filter.Add("AuditRegionCode", AuditRegionCode)
            ' The parameterless base Fill runs the load with the four criteria just set.
            Me.Fill()
        End Sub


        ''' <summary>
        ''' Works out the new item's index as Count - 1 after the base Add, which relies on the base
        ''' appending at the end; with 2 items already present the result is 2.
        ''' </summary>
        Public Shadows Function Add(ByVal Item As ISubscriptionAuditRegionDetail) As Integer
           MyBase.Add(Item)
           Return Me.Count - 1
        End Function

        Public Shadows Function AddNew() As ISubscriptionAuditRegionDetail
            ' CType throws InvalidCastException if the base returns an object that does not
            ' implement ISubscriptionAuditRegionDetail.
            Return CType(MyBase.AddNew(), ISubscriptionAuditRegionDetail)
        End Function

        ''' <summary>
        ''' Marks the object from BaseCreateNew as new through IsNewObjectFlag before returning it
        ''' as the typed interface.
        ''' </summary>
        Public Overloads Function CreateNew() As ISubscriptionAuditRegionDetail
            Dim Item As IBusinessObject = Me.BaseCreateNew()
            Item.IsNewObjectFlag = True
            Return CType(Item, ISubscriptionAuditRegionDetail)
        End Function

        Public Shadows Sub Remove(ByVal Item As ISubscriptionAuditRegionDetail)
            MyBase.Remove(Item)
        End Sub

        ''' <summary>
        ''' Always throws at this level; because it is Overridable, a derived class has to supply
        ''' the real behaviour.
        ''' </summary>
        Public Overridable Function CreateAuditRegionDetail(ByVal AgencyCode As String, ByVal RegionCode As String, ByVal CountryCode As String, ByVal StateCode As String, ByVal Description As String) As ISubscriptionAuditRegionDetail
            Throw New NotImplementedException(" CreateAuditRegionDetail is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

#End Region 'METHODS

#Region " SCHEMA "

        ''' <summary>
        ''' Builds a single schema named after the list interface, with one property info per field,
        ''' and registers it with Schemas only after every property has been added.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()
            Dim Schema As ISchema = New Core.Schema
            Schema.Name = _ListInterface.FullName
            Schema.ItemCaption = "Subscription Audit Region Detail"
            Schema.TableName = "SUB_AUDIT_REGION_DETAIL"
            Schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

            'SortOrder
            Dim SortOrder As New IntegerValuePropertyInfo
            With SortOrder
                .Name = "SortOrder"
                .ColumnName = "SORT_ORDER"
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Sort Order"
                .Description = "This value property displays the sort order."
                .IsValueType = True
                .IsRequired = True
                ' Sort order is required and limited to the range -999 to 999.
                .MinValue = -999
                .MaxValue = 999
                .AccessModifier = AccessModifiers.ReadWrite
                .TypeRef = "SORT_ORDER"
                .IsAvailableforAdvancedSearch = True
            End With
            Schema.Add(SortOrder)

            'Description
            Dim Description As New StringValuePropertyInfo
            With Description
                .Name = "Description"
                .ColumnName = "DESCR"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Description"
                .Description = "This value property displays the description."
                .IsValueType = True
                .IsRequired = True
                ' Holds at most 50 characters and is required.
                .MaxLength = 50
                .AccessModifier = AccessModifiers.ReadWrite
                .TypeRef = "MEDIUM_DESCRIPTION"
            End With
            Schema.Add(Description)


            'AddedBy
            Dim AddedBy As New StringValuePropertyInfo
            With AddedBy
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Added by"
                .Description = "This value property displays the name of the person who added the record."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 20
                ' The user ID is stored in uppercase and holds at most 20 characters; ChangedBy
                ' below has the same settings.
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.ReadWrite
                .TypeRef = "USER_ID"
            End With
            Schema.Add(AddedBy)

            'AddedOn
            Dim AddedOn As New DateValuePropertyInfo
            With AddedOn
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Added on"
                .Description = "This value property displays the date the record was added."
                .IsValueType = True
                .IsRequired = True
                .AccessModifier = AccessModifiers.ReadWrite
                .TypeRef = "datetime"
            End With
            Schema.Add(AddedOn)

            'ChangedBy
            Dim ChangedBy As New StringValuePropertyInfo
            With ChangedBy
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Modified by"
                .Description = "This value property displays the name of the person who last modified the record."
                .IsValueType = True
                ' Unlike AddedBy and AddedOn, ChangedBy and ChangedOn are not marked IsRequired.
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.ReadWrite
                .TypeRef = "USER_ID"
            End With
            Schema.Add(ChangedBy)

            'ChangedOn
            Dim ChangedOn As New DateValuePropertyInfo
            With ChangedOn
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Modified on"
                .Description = "This value property displays the date the record was last modified."
                .IsValueType = True
                .AccessModifier = AccessModifiers.ReadWrite
                .TypeRef = "datetime"
            End With
            Schema.Add(ChangedOn)


            'ConcurrencyId
            Dim ConcurrencyID As New LongValuePropertyInfo
            With ConcurrencyID
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Concurrency ID"
                .Description = "This value property displays the concurrency ID."
                .IsValueType = True
                .IsRequired = True
                ' Starts at 0 and is limited to 12-digit values in either direction, from
                ' -999999999999 to 999999999999.
                .DefaultValue = 0
                .MinValue = -999999999999
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.ReadWrite
                .TypeRef = "CONCURRENCY_ID"
            End With
            Schema.Add(ConcurrencyID)

            'AuditRegionCode
            Dim AuditRegionCode As New StringValuePropertyInfo
            With AuditRegionCode
                .Name = "AuditRegionCode"
                .ColumnName = "AUDIT_REGION_CODE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Audit Region"
                .Description = "This value property displays the audit region code."
                .IsValueType = True
                .IsRequired = True
                ' Together with AuditAgencyCode (1), CountryCode (3) and StateCode (4), this forms
                ' a four-part key in which the region is second.
                .KeyPosition = 2
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.ReadWrite
                .TypeRef = "CODE_CODE"
            End With
            Schema.Add(AuditRegionCode)

            'Audit Agency
            Dim SubAgencyCode As New CodePropertyInfo
            With SubAgencyCode
                .Name = "AuditAgencyCode"
                .ColumnName = "AUDIT_AGENCY_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeProperty
                ' Typed as AppCode and passes a Type parameter of AUDIT_AGENCY to the code
                ' property, unlike CountryCode, which takes no parameters.
                .Type = GetType(AppCode)
                .Caption = "Audit Agency"
                .Description = "This code property displays the Audit Agency code."
                .KeyPosition = 1
                .IsRequired = True
                .AccessModifier = AccessModifiers.ReadWrite
                .Parameters.Add(New CodeParameter("Type", "AUDIT_AGENCY", False))
            End With
            Schema.Add(SubAgencyCode)

            'Subscriber Country
            Dim CountryCode As New CodePropertyInfo
            With CountryCode
                .Name = "CountryCode"
                .ColumnName = "Country_Code"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeProperty
                .Type = GetType(CountryCodeAll)
                .Caption = "Country"
                .Description = "This code property displays the Country code."
                .KeyPosition = 3
                .IsRequired = True
                .AccessModifier = AccessModifiers.ReadWrite
            End With
            Schema.Add(CountryCode)

            'Subscriber State
            Dim StateCode As New CodePropertyInfo
            With StateCode
                .Name = "StateCode"
                .ColumnName = "State_Code"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeProperty
                .Type = GetType(StateCodeAll)
                .Caption = "State"
                .Description = "This code property displays the State code."
                .KeyPosition = 4
                .IsRequired = True
                .AccessModifier = AccessModifiers.ReadWrite
                ' The state code property gets a COUNTRY_CODE parameter with the flag set to True,
                ' the only code parameter here with True.
                .Parameters.Add(New CodeParameter("COUNTRY_CODE", "COUNTRY_CODE", True))
            End With
            Schema.Add(StateCode)

            'audit region master
            Dim AuditRegionMaster As New ListPropertyInfo
            ' Declares a one-to-one relation to the audit region master collection, matched on
            ' agency code and region code; MinOccurs 0 allows a detail with no matching master.
            With AuditRegionMaster
                .Name = "AuditRegionMaster"
                .Type = GetType(ISubscriptionAuditRegionMaster)
                .PropertyType = PropertyTypeEnum.Relation1To1Property
                .Caption = "Audit Region Master"
                .Description = "This value property displays the audit region master."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(ISubscriptionAuditRegionMasters)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                ' Both key pairs use ValuePropogationFlags.UseTargetValue and pass True as the
                ' third argument.
                .Relationship.Add(New RelationshipPair("AuditAgencyCode", "AuditAgencyCode", True, ValuePropogationFlags.UseTargetValue))
                .Relationship.Add(New RelationshipPair("AuditRegionCode", "AuditRegionCode", True, ValuePropogationFlags.UseTargetValue))
                .Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
                .AccessModifier = AccessModifiers.ReadWrite
            End With
            Schema.Add(AuditRegionMaster)


            ' Unlike the properties above, this one sets no ColumnName or TypeRef.
            Dim AuditContinentName As New StringValuePropertyInfo
            With AuditContinentName
                .Name = "AuditContinentName"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Audit Continent"
                .Description = "This property store the Audit Continent Name"
                .IsValueType = True
                .AccessModifier = AccessModifiers.ReadWrite
            End With
            Schema.Add(AuditContinentName)

            ' The variable is named Description2, but it defines the PostalCodeStartsWith
            ' property, which also has no ColumnName.
            Dim Description2 As New StringValuePropertyInfo
            With Description2
                .Name = "PostalCodeStartsWith"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Postal Code"
                .Description = "This transient property store the starting two characters of postal code for the country United Kingdom"
                .IsValueType = True
                .AccessModifier = AccessModifiers.ReadWrite
            End With
            Schema.Add(Description2)

            Schemas.Add(Schema)
        End Sub

        ''' <summary>
        ''' Resolves the item type through App and calls that type's public static
        ''' PropertyDescriptors method, including an inherited one through FlattenHierarchy.
        ''' </summary>
        Shared Function PropertyDescriptors() As PropertyDescriptorCollection
            Dim ItemType As Type = App.GetAPITypeForInterface(GetType(ISubscriptionAuditRegionDetail))
            ' Type.GetMethod by name alone throws AmbiguousMatchException if the item type has
            ' more than one public static PropertyDescriptors overload.
            Dim oMethod As MethodInfo = ItemType.GetMethod("PropertyDescriptors", BindingFlags.Static Or BindingFlags.Public Or BindingFlags.FlattenHierarchy)
            If oMethod Is Nothing Then
                ' When the item type has no such method, the descriptors come from standard
                ' TypeDescriptor reflection over the item type.
                Return TypeDescriptor.GetProperties(ItemType)
            Else
                ' Passes no instance and no arguments, so the static method must take no
                ' parameters or Invoke throws.
                Return DirectCast(oMethod.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
            End If
        End Function
#End Region 'SCHEMA

    End Class

End Namespace
