' A typed collection of order shipping schedule business objects stored in table
' ORD_SHIPPING_SCHEDULE. InitializeClass names the collection and resolves the concrete list and
' item classes from their interfaces. InitializeSchema then uses the list interface name set there
' to build the single schema that maps each property to a column, with six key fields. The Fill
' overload loads filter criteria on all six key fields before running the parameterless Fill. The
' typed Item, Add, AddNew and Remove members wrap the base collection for callers of the
' interface, and the shared PropertyDescriptors function passes descriptor requests on to the
' resolved item class.
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Core
Imports CALNENIX.API.Shared
Imports System.Linq

Namespace OrderInfo

  ''' <summary>
  ''' Collection of shipping schedules stored in table ORD_SHIPPING_SCHEDULE. List and item types
  ''' are resolved from their interfaces through CALNENIX.Global.App.
  ''' </summary>
  <Serializable()>
  <System.ComponentModel.ListBindable(True)>
  <System.ComponentModel.Bindable(True)>
  <System.ComponentModel.Description("A collection of OrderShippingSchedule objects.")>
    Public Class OrderShippingSchedules
        Inherits CALNENIX.API.Core.BusinessObjectCollection
        Implements CALNENIX.API.OrderInfo.IOrderShippingSchedules


#Region "Public Constructors"

        ''' <summary>
        ''' Builds an empty collection with no organization scope and no parent; all setup is left
        ''' to the base constructor.
        ''' </summary>
        Public Sub New()

            MyBase.New()

        End Sub

        ''' <summary>
        ''' Scopes the collection to one organization and org unit by handing both IDs to the base
        ''' constructor.
        ''' </summary>
        Public Sub New(ByVal OrgId As System.String, ByVal OrgUnitId As System.String)

            MyBase.New(OrgId, OrgUnitId)

        End Sub

        ''' <summary>
        ''' Builds the collection as a named child of ParentObject; a non-empty Name here survives
        ''' InitializeClass, which only fills in a default when the name is empty.
        ''' </summary>
        Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' Serialization constructor that lets the base restore the collection's state from info
        ''' when it is deserialized.
        ''' </summary>
        Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)

            MyBase.New(info, context)
        End Sub

#End Region

#Region "Initialization"

    ''' <summary>
    ''' Sets the identity and types the rest of the class relies on. It must run before
    ''' InitializeSchema, because that method reads _ListInterface.FullName to name the schema.
    ''' </summary>
    Protected Overrides Sub InitializeClass()

      ' Set class name
      If Name.Length = 0 Then
        ' The default applies only when no name was supplied, so a name given through the parent
        ' constructor is kept.
        Name = "OrderShippingSchedules"
      End If

      ' Set class members
      CALNENIXNamespace = NamespaceEnum.OrderInfo
      _ListInterface = GetType(CALNENIX.API.OrderInfo.IOrderShippingSchedules)
      ' The concrete list class is looked up from the interface, so whichever class the
      ' application registers for IOrderShippingSchedules is used rather than a fixed one.
      _ListType = CALNENIX.Global.App.GetAPITypeForInterface(_ListInterface)

      ' Item Class
      _ItemInterface = GetType(CALNENIX.API.OrderInfo.IOrderShippingSchedule)
      ' Same lookup for items: the item type is whatever class the application maps to
      ' IOrderShippingSchedule.
      _ItemType = CALNENIX.Global.App.GetAPITypeForInterface(_ItemInterface)
    End Sub

#End Region

#Region "Item Access"

    ''' <summary>
    ''' Typed, bounds-checked access. An out-of-range index returns Nothing instead of throwing, so
    ''' with three items both -1 and 3 give Nothing and callers must check for it.
    ''' </summary>
    Public ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.OrderInfo.IOrderShippingSchedule Implements CALNENIX.API.OrderInfo.IOrderShippingSchedules.Item
      Get
        If nIndex >= 0 And nIndex < Me.Items.Count Then
          Return CType(MyBase.Item(nIndex), CALNENIX.API.OrderInfo.IOrderShippingSchedule)
        Else
          Return Nothing
        End If
      End Get
    End Property

#End Region

#Region "Filling the Collection from the Database"

    ''' <summary>
    ''' Loads the schedules that match a full key. The six filter names are exactly the six key
    ''' properties in the schema (positions 1 to 6), so a match is expected to be a single schedule
    ''' row.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal OrganizationId As System.String, ByVal OrganizationUnitId As System.String, ByVal ShipViaCode As System.String, ByVal CountryCode As System.String, ByVal EffectiveBeginDate As System.DateTime, ByVal LowLimit As System.Decimal) Implements CALNENIX.API.OrderInfo.IOrderShippingSchedules.Fill
      ' Clears earlier criteria first, so filters from a previous fill cannot narrow this one.
      Filter.Reset()
      Filter.Add("OrganizationId", OrganizationId)
      Filter.Add("OrganizationUnitId", OrganizationUnitId)
      Filter.Add("ShipViaCode", ShipViaCode)
      ' The date and the decimal go into the filter as text through CStr, whose form follows the
      ' current culture: for example, LowLimit 1.5 becomes "1.5" under en-US but "1,5" under
      ' de-DE.
      Filter.Add("EffectiveBeginDate", CStr(EffectiveBeginDate))
      Filter.Add("LowLimit", CStr(LowLimit))
      Filter.Add("CountryCode", CountryCode)
      ' Runs the base fill, which works from the Filter built above.
      Me.Fill()
    End Sub
#End Region

#Region "Add/Remove"

    ''' <summary>
    ''' Returns Count - 1 after the base add, which is the new item's index when the base appends it
    ''' at the end; adding to an empty collection returns 0.
    ''' </summary>
    Public Overloads Function Add(ByVal Item As CALNENIX.API.OrderInfo.IOrderShippingSchedule) As Integer Implements CALNENIX.API.OrderInfo.IOrderShippingSchedules.Add
      MyBase.Add(Item)
      Return Me.Count - 1
    End Function

    Public Shadows Function AddNew() As CALNENIX.API.OrderInfo.IOrderShippingSchedule Implements CALNENIX.API.OrderInfo.IOrderShippingSchedules.AddNew
      ' DirectCast requires the object the base creates to implement IOrderShippingSchedule,
      ' otherwise an InvalidCastException is thrown.
      Return DirectCast(MyBase.AddNew, CALNENIX.API.OrderInfo.IOrderShippingSchedule)
    End Function

    ''' <summary>
    ''' Gets a new item from the base and sets IsNewObjectFlag, so the item is treated as a new
    ''' record rather than one loaded from the table.
    ''' </summary>
    Public Function CreateNew() As CALNENIX.API.OrderInfo.IOrderShippingSchedule Implements CALNENIX.API.OrderInfo.IOrderShippingSchedules.CreateNew
      Dim Item As IBusinessObject

      Item = MyBase.BaseCreateNew
      Item.IsNewObjectFlag = True

      Return CType(Item, CALNENIX.API.OrderInfo.IOrderShippingSchedule)
    End Function

    ''' <summary>
    ''' Shadows the base Remove only to give interface callers a typed signature; the work is done
    ''' by the base.
    ''' </summary>
    Public Shadows Sub Remove(ByVal Item As CALNENIX.API.OrderInfo.IOrderShippingSchedule) Implements CALNENIX.API.OrderInfo.IOrderShippingSchedules.Remove
      MyBase.Remove(Item)
    End Sub

    ''' <summary>
    ''' Throws NotImplementedException on every call unless a derived class overrides it, so callers
    ''' reaching this class directly get the exception.
    ''' </summary>
    Public Overridable Function CreateNewDetail(ByVal ShipViaCode As System.String, ByVal CountryCode As System.String, ByVal ScheduleByWeight As System.Boolean) As CALNENIX.API.OrderInfo.IOrderShippingSchedule Implements CALNENIX.API.OrderInfo.IOrderShippingSchedules.CreateNewDetail
      Throw New NotImplementedException(" CreateNewDetail is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

#End Region

#Region "Schema"

    ''' <summary>
    ''' Builds the one schema for this collection and registers it in Schemas. The KeyPosition
    ''' values define a six-part key: OrganizationId 1, OrganizationUnitId 2, ShipViaCode 3,
    ''' CountryCode 4, EffectiveBeginDate 5 and LowLimit 6. Properties are added in a different
    ''' order from their key positions, so the numbers, not the order of addition, carry the key
    ''' sequence.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()

            'Create the Schema for this Class
            'First the schema must be created with the Name of this BusinessObject

            Dim oSchema As ISchema
            oSchema = New Schema

        With oSchema
            ' The schema is named by the list interface's full name, which is only available after
            ' InitializeClass has set _ListInterface.
            .Name = Me._ListInterface.FullName
            .ItemCaption = "Order Shipping Schedule"
            .TableName = "ORD_SHIPPING_SCHEDULE"
            .DatabaseObjectType = DatabaseObjectTypeEnum.Table
        End With

            'Now add the PropertyInfo objects to the Schema

            With oSchema

                ' OrganizationId and OrganizationUnitId are required key fields of at most 8
                ' characters and share the ORG type reference.
                Dim oOrganizationIdPropInfo As StringValuePropertyInfo
                oOrganizationIdPropInfo = New StringValuePropertyInfo
                With oOrganizationIdPropInfo
                .Name = "OrganizationId" 
                .ColumnName = "ORG_ID" 
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.SimpleValueType
                .Caption = "Organization"
                .Description = "This value property displays the organization ID." 
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 1
                .MaxLength = 8 
                .Capitalization = 5 
                .AccessModifier = AccessModifiers.Public  
                .TypeRef = "ORG"
                End With
                .Add(oOrganizationIdPropInfo)
                ''EndProperty OrganizationId

                Dim oOrganizationUnitIdPropInfo As StringValuePropertyInfo
                oOrganizationUnitIdPropInfo = New StringValuePropertyInfo
                With oOrganizationUnitIdPropInfo
                .Name = "OrganizationUnitId" 
                .ColumnName = "ORG_UNIT_ID" 
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.SimpleValueType
                .Caption = "Org Unit"
                .Description = "This value property displays the Org Unit ID." 
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 2
                .MaxLength = 8 
                .Capitalization = 5 
                .AccessModifier = AccessModifiers.Public  
                .TypeRef = "ORG"
                End With
                .Add(oOrganizationUnitIdPropInfo)
                ''EndProperty OrganizationUnitId

                Dim oEffectiveBeginDatePropInfo As DateValuePropertyInfo
                oEffectiveBeginDatePropInfo = New DateValuePropertyInfo
                With oEffectiveBeginDatePropInfo
                .Name = "EffectiveBeginDate" 
                .ColumnName = "EFFECTIVE_BEGIN_DATE" 
                .Type = GetType(DateTime)
                .PropertyType = PropertyTypeEnum.SimpleValueType
                .Caption = "Begin Date"
                .Description = "This value property displays the effective begin date." 
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 5
                ' The default is computed once, when the schema is built: it is the server's date
                ' with the time cut to midnight. A schema built before midnight therefore hands
                ' out the earlier date to items created after midnight.
                .DefaultValue = CALNENIX.Global.App.ServerDateTime.Date
                .AccessModifier = AccessModifiers.Public  
                .TypeRef = "datetime"
                End With
                .Add(oEffectiveBeginDatePropInfo)
                ''EndProperty EffectiveBeginDate

                Dim oLowLimitPropInfo As DecimalValuePropertyInfo
                ' LowLimit is the last key part, so rows that share organization, unit, ship-via,
                ' country and begin date differ only by LowLimit.
                oLowLimitPropInfo = New DecimalValuePropertyInfo
                With oLowLimitPropInfo
                .Name = "LowLimit" 
                .ColumnName = "LOW_LIMIT" 
                .Type = GetType(Decimal)
                .PropertyType = PropertyTypeEnum.SimpleValueType
                .Caption = "Limit Low"
                .Description = "This value property displays the limit low." 
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 6
                .DefaultValue = 0
                  
                .MinValue = 0
                ' This maximum allows 13 digits before the decimal point and 2 after; the
                ' PRICE-typed amounts below allow only 10 before the point.
                .MaxValue = 9999999999999.99D 
                .AccessModifier = AccessModifiers.Public  
                .TypeRef = "AMOUNT"
                End With
                .Add(oLowLimitPropInfo)
                ''EndProperty LowLimit

                Dim oEffectiveEndDatePropInfo As DateValuePropertyInfo
                ' Unlike the begin date, the end date is neither required nor defaulted, so a
                ' schedule may have no end date.
                oEffectiveEndDatePropInfo = New DateValuePropertyInfo
                With oEffectiveEndDatePropInfo
                .Name = "EffectiveEndDate" 
                .ColumnName = "EFFECTIVE_END_DATE" 
                .Type = GetType(DateTime)
                .PropertyType = PropertyTypeEnum.SimpleValueType
                .Caption = "End Date"
                .Description = "The value property displays the effective end date." 
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public  
                .TypeRef = "datetime"
                End With
                .Add(oEffectiveEndDatePropInfo)
                ''EndProperty EffectiveEndDate

                Dim oBaseOrderShipAmountPropInfo As DecimalValuePropertyInfo
                oBaseOrderShipAmountPropInfo = New DecimalValuePropertyInfo
                With oBaseOrderShipAmountPropInfo
                .Name = "BaseOrderShipAmount" 
                .ColumnName = "BASE_ORDER_SHIP_AMOUNT" 
                .Type = GetType(Decimal)
                .PropertyType = PropertyTypeEnum.SimpleValueType
                .Caption = "Base Ship Amount"
                .Description = "This value property displays the base ship amount." 
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = 0
                  
                .MinValue = 0
                .MaxValue = 9999999999.99D 
                .AccessModifier = AccessModifiers.Public  
                .TypeRef = "PRICE"
                End With
                .Add(oBaseOrderShipAmountPropInfo)
                ''EndProperty BaseOrderShipAmount

                Dim oHighLimitPropInfo As DecimalValuePropertyInfo
                ' HighLimit is only bounded by 0 and its maximum here; nothing in this schema ties
                ' it to LowLimit, so any check that HighLimit is not below LowLimit is not made in
                ' this schema.
                oHighLimitPropInfo = New DecimalValuePropertyInfo
                With oHighLimitPropInfo
                .Name = "HighLimit" 
                .ColumnName = "HIGH_LIMIT" 
                .Type = GetType(Decimal)
                .PropertyType = PropertyTypeEnum.SimpleValueType
                .Caption = "Limit High"
                .Description = "This value property displays the limit high." 
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = 0
                  
                .MinValue = 0
                .MaxValue = 9999999999999.99D 
                .AccessModifier = AccessModifiers.Public  
                .TypeRef = "AMOUNT"
                End With
                .Add(oHighLimitPropInfo)
                ''EndProperty HighLimit

                Dim oAmountOrPercentPropInfo As DecimalValuePropertyInfo
                ' AmountOrPercent has the same PRICE type reference, zero default and 10-digit
                ' maximum as BaseOrderShipAmount.
                oAmountOrPercentPropInfo = New DecimalValuePropertyInfo
                With oAmountOrPercentPropInfo
                .Name = "AmountOrPercent" 
                .ColumnName = "AMOUNT_OR_PERCENT" 
                .Type = GetType(Decimal)
                .PropertyType = PropertyTypeEnum.SimpleValueType
                .Caption = "Amount or Percent"
                .Description = "This value property displays the amount of percent." 
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = 0
                  
                .MinValue = 0
                .MaxValue = 9999999999.99D 
                .AccessModifier = AccessModifiers.Public  
                .TypeRef = "PRICE"
                End With
                .Add(oAmountOrPercentPropInfo)
                ''EndProperty AmountOrPercent

            Dim oAddedByPropInfo As StringValuePropertyInfo
            ' Of the four audit fields, only AddedBy is marked required; AddedOn, ChangedBy and
            ' ChangedOn are not.
            oAddedByPropInfo = New StringValuePropertyInfo
            With oAddedByPropInfo
                .Name = "AddedBy" 
                .ColumnName = "ADDOPER" 
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.SimpleValueType
                .Caption = "Added by"
                .Description = "This value property displays the name of the person who crated the record." 
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 20 
                .Capitalization = 5 
                .AccessModifier = AccessModifiers.Public  
                .TypeRef = "USER_ID"
            End With
        .Add(oAddedByPropInfo)
        ''EndProperty AddedBy

                Dim oAddedOnPropInfo As DateValuePropertyInfo
                oAddedOnPropInfo = New DateValuePropertyInfo
                With oAddedOnPropInfo
                .Name = "AddedOn" 
                .ColumnName = "ADDDATE" 
                .Type = GetType(DateTime)
                .PropertyType = PropertyTypeEnum.SimpleValueType
                .Caption = "Added on"
                .Description = "This value property displays the date the record was added." 
                .IsValueType = True
                  
                .AccessModifier = AccessModifiers.Public  
                .TypeRef = "datetime"
                End With
                .Add(oAddedOnPropInfo)
                ''EndProperty AddedOn

            Dim oChangedByPropInfo As StringValuePropertyInfo
            oChangedByPropInfo = New StringValuePropertyInfo
            With oChangedByPropInfo
                .Name = "ChangedBy" 
                .ColumnName = "MODOPER" 
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.SimpleValueType
                .Caption = "Modified by"
                .Description = "This value property displays the name of the person who modified the record." 
                .IsValueType = True
                .MaxLength = 20 
                .Capitalization = 5 
                .AccessModifier = AccessModifiers.Public  
                .TypeRef = "USER_ID"
            End With
        .Add(oChangedByPropInfo)
        ''EndProperty ChangedBy

                Dim oChangedOnPropInfo As DateValuePropertyInfo
                oChangedOnPropInfo = New DateValuePropertyInfo
                With oChangedOnPropInfo
                .Name = "ChangedOn" 
                .ColumnName = "MODDATE" 
                .Type = GetType(DateTime)
                .PropertyType = PropertyTypeEnum.SimpleValueType
                .Caption = "Modified on"
                .Description = "This value property displays the date the record was last modified." 
                .IsValueType = True
                  
                .AccessModifier = AccessModifiers.Public  
                .TypeRef = "datetime"
                End With
                .Add(oChangedOnPropInfo)
                ''EndProperty ChangedOn

                Dim oConcurrencyIdPropInfo As LongValuePropertyInfo
                ' The concurrency value is a Long capped at twelve nines (999999999999) and has no
                ' default set here.
                oConcurrencyIdPropInfo = New LongValuePropertyInfo
                With oConcurrencyIdPropInfo
                .Name = "ConcurrencyId" 
                .ColumnName = "CONCURRENCY_ID" 
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.SimpleValueType
                .Caption = "Concurrency ID"
                .Description = "This value property displays the concurrency ID." 
                .IsValueType = True
                  
                .MinValue = 0
                .MaxValue = 999999999999 
                .AccessModifier = AccessModifiers.Public  
                .TypeRef = "CONCURRENCY_ID"
                End With
                .Add(oConcurrencyIdPropInfo)
                ''EndProperty ConcurrencyId


                Dim oScheduleByWeightPropInfo As BooleanValuePropertyInfo
                ' The flag defaults to False, so new schedules are not weight-based unless a value
                ' is set.
                oScheduleByWeightPropInfo = New BooleanValuePropertyInfo
                With oScheduleByWeightPropInfo
                .Name = "ScheduleByWeight" 
                .ColumnName = "SCHEDULE_BY_WEIGHT_FLAG" 
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.SimpleValueType
                .Caption = "Schedule By Weight"
                .Description = "This value property displays the Schedule By Weight"
                .IsValueType = True
                .DefaultValue = False
                .AccessModifier = AccessModifiers.Public  
                .TypeRef = "YES_NO"
                End With
                .Add(oScheduleByWeightPropInfo)
                ''EndProperty ScheduleByWeight


          Dim oActiveFlagPropInfo As BooleanValuePropertyInfo
          ' Unlike ScheduleByWeight, ActiveFlag gets no DefaultValue in this schema.
          oActiveFlagPropInfo = New BooleanValuePropertyInfo
          With oActiveFlagPropInfo
            .Name = "ActiveFlag"
            .ColumnName = "ACTIVE_FLAG"
            .Type = GetType(System.Boolean)
            .PropertyType = PropertyTypeEnum.SimpleValueType
            .Caption = "Active"
            .Description = "This value property displays the current status of the record."
            .IsValueType = True
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "YES_NO"
          End With
          .Add(oActiveFlagPropInfo)

                Dim oShipViaCodePropInfo As CodePropertyInfo
                ' Ship-via is a code-list property of type AppCode and key part 3. The Subsystem
                ' ORD and Type SHIP_VIA parameters pick which code list its values come from.
                oShipViaCodePropInfo = New CodePropertyInfo
                With oShipViaCodePropInfo
                    .Name = "ShipViaCode"
                    .ColumnName = "SHIP_VIA_CODE"
                    .IsValueType = True
                    .PropertyType = PropertyTypeEnum.CodeValueType
                    .Type = GetType(AppCode)
                    .Caption = "Ship-Via"
                    .Description = "This code property displays the Ship-Via code."
                    .KeyPosition = 3
                    .DatabaseFillPriority = DatabasePropertyLoadPriority.Normal
                    .IsRequired = True
                    .AccessModifier = AccessModifiers.Public
                    With .Parameters
                        .Add(New CodeParameter("Subsystem", "ORD", False))
                        .Add(New CodeParameter("Type", "SHIP_VIA", False))
                    End With
                End With
                .Add(oShipViaCodePropInfo)
                Dim oFixedPercentCodePropInfo As CodePropertyInfo
                ' Built the same way as ShipViaCode but drawn from the FIXED_PERCENT list; it is
                ' required but is not part of the key.
                oFixedPercentCodePropInfo = New CodePropertyInfo
                With oFixedPercentCodePropInfo
                    .Name = "FixedPercentCode"
                    .ColumnName = "FIXED_PERCENT_CODE"
                    .IsValueType = True
                    .PropertyType = PropertyTypeEnum.CodeValueType
                    .Type = GetType(AppCode)
                    .Caption = "Fixed Percent"
                    .Description = "This code property displays the Fixed Percent code."
                    .DatabaseFillPriority = DatabasePropertyLoadPriority.Normal
                    .IsRequired = True
                    .AccessModifier = AccessModifiers.Public
                    With .Parameters
                        .Add(New CodeParameter("Subsystem", "ORD", False))
                        .Add(New CodeParameter("Type", "FIXED_PERCENT", False))
                    End With
                End With
                .Add(oFixedPercentCodePropInfo)
                Dim oCountryCodePropInfo As CodePropertyInfo
                ' The country uses the CountryCodeAll type with no code parameters, is key part 4
                ' and defaults to "USA".
                oCountryCodePropInfo = New CodePropertyInfo
                With oCountryCodePropInfo
                    .Name = "CountryCode"
                    .ColumnName = "COUNTRY_CODE"
                    .IsValueType = True
                    .PropertyType = PropertyTypeEnum.CodeValueType
                    .Type = GetType(CountryCodeAll)
                    .Caption = "Country"
                    .Description = "This code property displays the Country code."
                    .KeyPosition = 4
                    .DatabaseFillPriority = DatabasePropertyLoadPriority.Normal
                    .IsRequired = True
                    .AccessModifier = AccessModifiers.Public
                    .DefaultValue = "USA"
                End With
                .Add(oCountryCodePropInfo)

                'EndProperty CountryCode

            End With

            ' Registers the schema only after every property has been added to it.
            Schemas.Add(oSchema)

    End Sub

#End Region

        ''' <summary>
        ''' Shared descriptor lookup that passes the request on to the resolved item class. If that
        ''' class exposes a public shared PropertyDescriptors method, either its own or an inherited
        ''' one (FlattenHierarchy), that method's result is returned. Otherwise the standard
        ''' TypeDescriptor properties of the class are returned.
        ''' </summary>
        Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            Dim oType As Type
            Dim oMethodInfo As System.Reflection.MethodInfo
            Dim oProperties As System.ComponentModel.PropertyDescriptorCollection

            oType = CALNENIX.Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.OrderInfo.IOrderShippingSchedule))
            oMethodInfo = oType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)

            If oMethodInfo Is Nothing Then
                oProperties = System.ComponentModel.TypeDescriptor.GetProperties(oType)
            Else
                ' Invoke is passed no target and no arguments, which fits only a shared method
                ' with no parameters.
                oProperties = DirectCast(oMethodInfo.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
            End If

            Return oProperties

        End Function
      
    End Class
    
End Namespace
