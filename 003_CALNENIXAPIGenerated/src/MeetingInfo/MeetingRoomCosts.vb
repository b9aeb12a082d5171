' A bindable, serializable collection of meeting room cost records, built on
' BusinessObjectCollection and mapped to the MTG_ROOM_COST table. InitializeClass records the list
' and item interfaces and resolves their concrete types through the application at run time.
' InitializeSchema reads _ListInterface, so it relies on InitializeClass having set it first. Fill
' narrows the shared Filter to the five key columns before the base load runs, and the typed Add,
' AddNew, CreateNew, Remove and indexer wrap base members so callers work with IMeetingRoomCost.
' All of it is compiled only when the CODEGENERATION symbol is not defined.
#If Not CODEGENERATION Then
#Region " Imports "

Imports System
Imports System.Runtime.Serialization
Imports System.Reflection

Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
#End Region
#End If

#If Not CODEGENERATION Then
Namespace MeetingInfo

    ''' <summary>
    ''' A collection of MeetingRoomCost objects.
    ''' </summary>
    <Serializable()> _
    <System.ComponentModel.Description("A collection of MeetingRoomCost objects.")> _
    <System.ComponentModel.ListBindable(True)> _
    <System.ComponentModel.Bindable(True)> _
    Public Class MeetingRoomCosts
        Inherits BusinessObjectCollection
        Implements CALNENIX.API.MeetingInfo.IMeetingRoomCosts

#Region " Constructors "

        ''' <summary>
        ''' Leaves naming and all other setup to the base collection; InitializeClass supplies the
        ''' default name when none was given.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Passes the organization and organization unit identifiers straight to the base
        ''' collection, which keeps them.
        ''' </summary>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' Lets a parent business object own this collection under the given name, which
        ''' InitializeClass keeps as long as it is not empty.
        ''' </summary>
        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' Deserialization constructor required by the Serializable attribute; restoring the
        ''' collection's state is left entirely to the base.
        ''' </summary>
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region

#Region " Overrides "

        Protected Overrides Sub InitializeClass()
            ' A name given to a constructor is kept; only an empty name falls back to the class
            ' default.
            If Name.Length = 0 Then
                Name = "MeetingRoomCosts"
            End If

            CALNENIXNamespace = Enumerations.NamespaceEnum.MeetingInfo
            _ListInterface = GetType(CALNENIX.API.MeetingInfo.IMeetingRoomCosts)
            ' The list type is looked up from the interface at run time, so the concrete class may
            ' differ from this one.
            _ListType = CALNENIX.Global.App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(CALNENIX.API.MeetingInfo.IMeetingRoomCost)
            ' The item type is resolved the same way, and PropertyDescriptors below repeats this
            ' lookup.
            _ItemType = CALNENIX.Global.App.GetAPITypeForInterface(_ItemInterface)

        End Sub
#End Region

#Region " Properties "

        Default Public ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.MeetingInfo.IMeetingRoomCost Implements CALNENIX.API.MeetingInfo.IMeetingRoomCosts.Item
            Get
                ' An index outside 0 to Count-1 returns Nothing rather than throwing; with three
                ' items, both -1 and 3 give Nothing.
                If nIndex >= 0 And nIndex < Items.Count Then Return DirectCast(MyBase.Item(nIndex), CALNENIX.API.MeetingInfo.IMeetingRoomCost)
                Return Nothing
            End Get
        End Property

#End Region

#Region " Methods "

        Public Overridable Overloads Sub Fill( _
                ByVal FacilityMasterCustomer As String, _
                ByVal FacilitySubCustomer As Integer, _
                ByVal FacilityRoomId As String, _
                ByVal ConfigurationCode As String, _
                ByVal EffectiveBeginDate As DateTime)

            ' Reset clears any conditions left from an earlier fill, so this call's filter holds
            ' only these five values.
            Filter.Reset()
            Filter.Add("FacilityMasterCustomer", FacilityMasterCustomer)
            Filter.Add("FacilitySubCustomer", FacilitySubCustomer)
            Filter.Add("ConfigurationCode", ConfigurationCode)
            Filter.Add("EffectiveBeginDate", EffectiveBeginDate)
            ' The five values added here are exactly the five key columns defined in
            ' InitializeSchema; the order they are added in does not follow the key positions.
            Filter.Add("FacilityRoomId", FacilityRoomId)
            ' The parameterless base Fill performs the load using the filter just built.
            Fill()

        End Sub

        ''' <summary>
        ''' The returned index assumes the base Add places the item at the end; for an empty list,
        ''' Count becomes 1 and the result is 0.
        ''' </summary>
        Public Function Add(ByVal Item As CALNENIX.API.MeetingInfo.IMeetingRoomCost) As Integer Implements CALNENIX.API.MeetingInfo.IMeetingRoomCosts.Add

            MyBase.Add(Item)

            ' Index starts with 0 whereas count starts with 1
            Return Count - 1

        End Function

        ''' <summary>
        ''' Shadows hides the base AddNew so the interface gets a typed result; the cast throws if
        ''' the base returns an object that does not implement IMeetingRoomCost.
        ''' </summary>
        Public Shadows Function AddNew() As CALNENIX.API.MeetingInfo.IMeetingRoomCost Implements CALNENIX.API.MeetingInfo.IMeetingRoomCosts.AddNew

            Return DirectCast(MyBase.AddNew, CALNENIX.API.MeetingInfo.IMeetingRoomCost)

        End Function

        ''' <summary>
        ''' Creates an object through the base factory and flags it as new before returning it
        ''' typed.
        ''' </summary>
        Public Function CreateNew() As CALNENIX.API.MeetingInfo.IMeetingRoomCost Implements CALNENIX.API.MeetingInfo.IMeetingRoomCosts.CreateNew

            Dim obj As IBusinessObject = BaseCreateNew()
            obj.IsNewObjectFlag = True
            Return DirectCast(obj, API.MeetingInfo.IMeetingRoomCost)

        End Function

        ''' <summary>
        ''' Delegates directly to the base Remove; this method adds no check of its own on whether
        ''' the item is present.
        ''' </summary>
        Public Sub Remove(ByVal Item As CALNENIX.API.MeetingInfo.IMeetingRoomCost) Implements CALNENIX.API.MeetingInfo.IMeetingRoomCosts.Remove

            MyBase.Remove(Item)

        End Sub

#End Region

#Region " Schema "

        ''' <summary>
        ''' Describes the table as one schema in which FacilityMasterCustomer, FacilitySubCustomer,
        ''' FacilityRoomId, ConfigurationCode and EffectiveBeginDate hold key positions 1 to 5.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()

            Dim oSchema As Core.ISchema

            oSchema = New Core.Schema
            ' The schema is named after the list interface, so _ListInterface must already be set
            ' by InitializeClass.
            oSchema.Name = Me._ListInterface.FullName
            oSchema.ItemCaption = "Meeting Room Cost"
            oSchema.TableName = "MTG_ROOM_COST"
            oSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

            ' Customer
            Dim FacilityMasterCustomerProperty As New StringValuePropertyInfo
            With FacilityMasterCustomerProperty
                .Name = "FacilityMasterCustomer"
                .ColumnName = "FACILITY_MAST_CUST"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Facility ID"
                .Description = "This value property displays the facility's customer ID."
                .IsValueType = True
                .IsRequired = True
                ' Key columns can be given a value on insert but are read-only on update, so a
                ' record's key cannot be changed after it is saved.
                .IsReadOnly.OnUpdate = True
                .KeyPosition = 1
                ' The length comes from a runtime parameter, and values are uppercased and
                ' left-padded with zeros; with a length of 6, the setting asks for 123 to be
                ' stored as 000123.
                .MaxLength = CALNENIX.Global.App.ApplicationRuntimeParameters.CustomerIDLength
                .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
                .PaddingDirection = Enumerations.StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "CUSTOMER_ID"
            End With
            oSchema.Add(FacilityMasterCustomerProperty)

            ' Customer Subset
            Dim FacilitySubCustomerProperty As New IntegerValuePropertyInfo
            With FacilitySubCustomerProperty
                .Name = "FacilitySubCustomer"
                .ColumnName = "FACILITY_SUB_CUST"
                .Type = GetType(Integer)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Sub ID"
                .Description = "This value property displays the facility's subcustomer ID."
                .IsValueType = True
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                .KeyPosition = 2
                .MinValue = 0
                ' The subcustomer must lie between 0 and 999 inclusive.
                .MaxValue = 999
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "SUB_SEQUENCE"
            End With
            oSchema.Add(FacilitySubCustomerProperty)

            ' Configuration begin date
            Dim EffectiveBeginDateProperty As New DateValuePropertyInfo
            With EffectiveBeginDateProperty
                .Name = "EffectiveBeginDate"
                .ColumnName = "EFFECTIVE_BEGIN_DATE"
                .Type = GetType(Date)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Valid from"
                .Description = "This value property displays the begin date."
                .IsValueType = True
                .IsRequired = True
                ' This column is declared third but holds the last key position, so the
                ' declaration order here does not fix the key order.
                .KeyPosition = 5
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            oSchema.Add(EffectiveBeginDateProperty)

            ' Configuration end date
            Dim EffectiveEndDateProperty As New DateValuePropertyInfo
            With EffectiveEndDateProperty
                .Name = "EffectiveEndDate"
                .ColumnName = "EFFECTIVE_END_DATE"
                .Type = GetType(Date)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Valid thru"
                .Description = "This value property displays the end date."
                .IsValueType = True
                ' Read-only on both insert and update, and not marked required, so these rules
                ' never let callers set the end date on a write.
                .IsReadOnly.OnInsert = True
                .IsReadOnly.OnUpdate = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            oSchema.Add(EffectiveEndDateProperty)

            Dim CostProperty As New DecimalValuePropertyInfo
            With CostProperty
                .Name = "Cost"
                .ColumnName = "COST"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Cost"
                .Description = "This value property displays the cost."
                .IsValueType = True
                .IsRequired = True
                ' The default of 0 sits on the lower bound, so a new record passes the range check
                ' before a cost is entered.
                .DefaultValue = 0

                .MinValue = 0
                ' The D suffix makes the limit a Decimal literal, allowing ten integer digits and
                ' two decimal places.
                .MaxValue = 9999999999.99D

                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "PRICE"
            End With
            oSchema.Add(CostProperty)

            ' Added by
            Dim AddedByProperty As New StringValuePropertyInfo
            With AddedByProperty
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Added by"
                .Description = "This value property displays the name of the person who added the record."
                .IsValueType = True
                ' The adding user is required, while ChangedBy below is not, because a record that
                ' has never been modified has no modifier.
                .IsRequired = True
                .MaxLength = 20
                .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "USER_ID"
            End With
            oSchema.Add(AddedByProperty)

            ' Added on
            Dim AddedOnProperty As New DateValuePropertyInfo
            With AddedOnProperty
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(Date)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Added on"
                .Description = "This value property displays the date the record was added."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            oSchema.Add(AddedOnProperty)

            ' Changed by
            Dim ChangedByProperty As New StringValuePropertyInfo
            With ChangedByProperty
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Modified by"
                .Description = "This value property displays the name of the person who last modified the record."
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "USER_ID"
            End With
            oSchema.Add(ChangedByProperty)

            ' Changed on
            Dim ChangedOnProperty As New DateValuePropertyInfo
            With ChangedOnProperty
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(Date)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Modified on"
                .Description = "This value property displays the date the record was last modified."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            oSchema.Add(ChangedOnProperty)

            ' Concurrency ID
            Dim ConcurrencyIdProperty As New LongValuePropertyInfo
            With ConcurrencyIdProperty
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(Long)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Concurrency ID"
                .Description = "This value property displays the concurrency ID."
                .IsValueType = True
                .MinValue = 0
                ' The upper limit is twelve nines, which fits well within a Long.
                .MaxValue = 999999999999
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "CONCURRENCY_ID"
            End With
            oSchema.Add(ConcurrencyIdProperty)

            ' Room
            Dim FacilityRoomIdProperty As New StringValuePropertyInfo
            With FacilityRoomIdProperty
                .Name = "FacilityRoomId"
                .ColumnName = "FACILITY_ROOM_ID"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Room Type"
                .Description = "This value property displays the room type."
                .IsValueType = True
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                .KeyPosition = 3
                ' The room identifier is not padded or uppercased like the customer identifier;
                ' only its 24-character limit applies.
                .MaxLength = 24
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            oSchema.Add(FacilityRoomIdProperty)

            ' Configuration
            Dim ConfigurationCodeProperty As New CodePropertyInfo
            With ConfigurationCodeProperty
                .Name = "ConfigurationCode"
                .ColumnName = "CONFIGURATION_CODE"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.Code
                ' A code property holds an AppCode rather than a plain string, with PropertyType
                ' Code instead of Value.
                .Type = GetType(AppCode)
                .Caption = "Configuration"
                .Description = "This code property displays the Configuration code."
                .KeyPosition = 4
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                ' These parameters select the code list in the MTG subsystem and
                ' ROOM_CONFIGURATION type that valid values are taken from.
                .Parameters.Add(New CodeParameter("Subsystem", "MTG", False))
                .Parameters.Add(New CodeParameter("Type", "ROOM_CONFIGURATION", False))
            End With
            oSchema.Add(ConfigurationCodeProperty)

            ' Currency
            Dim CurrencyCodeProperty As New CodePropertyInfo
            ' Currency is required but is not part of the key and takes no parameters, since its
            ' type CurrencyCode already names the code list.
            With CurrencyCodeProperty
                .Name = "CurrencyCode"
                .ColumnName = "CURRENCY_CODE"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.Code
                .Type = GetType(CALNENIX.API.Core.CurrencyCode)
                .Caption = "Currency"
                .Description = "This code property displays the Currency code."
                .IsRequired = True
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            oSchema.Add(CurrencyCodeProperty)

            ' Is Current 
            Dim IsCurrentProperty = New BooleanValuePropertyInfo
            With IsCurrentProperty
                .Name = "IsCurrent"
                .Type = GetType(Boolean)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Is Current"
                .Description = "This transient property is TRUE if the begin date is on or before the current date and the end date is after the current date."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            oSchema.Add(IsCurrentProperty)

            ' The finished schema only takes effect once it is registered in the collection's
            ' Schemas.
            Schemas.Add(oSchema)

        End Sub
#End Region

#Region "Shared"

        ''' <summary>
        ''' Returns the property descriptors of the concrete item type, which lets a caller get
        ''' binding columns without a collection instance.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            Dim t As Type = CALNENIX.Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.MeetingInfo.IMeetingRoomCost))
            ' FlattenHierarchy lets a public shared PropertyDescriptors method declared on a base
            ' class of the item type be found as well.
            Dim method As MethodInfo = t.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)
            If method IsNot Nothing Then
                ' The method is shared and called with no arguments, so both Invoke arguments are
                ' Nothing.
                Return CType(method.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
            End If
            ' When the item type offers no such method, its descriptors come from the standard
            ' TypeDescriptor lookup.
            Return System.ComponentModel.TypeDescriptor.GetProperties(t)

        End Function
#End Region

    End Class

End Namespace
#End If
