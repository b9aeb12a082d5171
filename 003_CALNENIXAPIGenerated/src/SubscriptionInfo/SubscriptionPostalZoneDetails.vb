' Provides a typed collection of subscription postal zone detail records, layered on the untyped
' BusinessObjectCollection base. InitializeClass records the list and item interfaces and resolves
' their concrete types through App.GetAPITypeForInterface. InitializeSchema then describes the
' SUB_POSTAL_ZONE_DETAIL table one property at a time (column, caption, range and code lookup) and
' registers the result in Schemas. Fill(Long) narrows the base Filter to one detail id and runs
' the base Fill. The typed Item, Add, AddNew, CreateNew and Remove members cast to and from the
' item interface around the base methods. The shared PropertyDescriptors resolves the concrete
' item type and asks it for its descriptors.
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.Enumerations

Namespace SubscriptionInfo
''' <summary>
''' A collection of SubscriptionPostalZoneDetail objects.
''' </summary>
<Serializable(), ListBindable(True), Bindable(True), Description("A collection of SubscriptionPostalZoneDetail objects.")>
Public Class SubscriptionPostalZoneDetails
    Inherits BusinessObjectCollection
    Implements API.SubscriptionInfo.ISubscriptionPostalZoneDetails

#Region "    Constructors"
    ''' <summary>
    ''' Each constructor only forwards its arguments to the matching base constructor and sets no
    ''' state of its own.
    ''' </summary>
    sub new
        MyBase.new()
    end sub

    public sub new( OrgId as String,
                    OrgUnitId as String )
        MyBase.New( OrgId, OrgUnitId )
    end sub

    public sub new( Name as string, ParentObject as IBusinessObject )
        MyBase.new( Name, ParentObject )
    end sub

    ''' <summary>
    ''' The (SerializationInfo, StreamingContext) signature is the one .NET serialization calls when
    ''' rebuilding an object of a Serializable class, so the base can restore its state on
    ''' deserialization.
    ''' </summary>
    public sub new( info as system.runtime.serialization.SerializationInfo, _
                    context as system.runtime.serialization.StreamingContext )
        MyBase.new(info,context)
    end sub
#End Region

#Region "    InitializeClass"
    '''<summary> Initializes the business class context information</summary>
    Protected Overrides Sub InitializeClass()
        ' The default name is assigned only when Name is empty, so a name that is already set, for
        ' example one given to the (Name, ParentObject) constructor, is kept.
        If Name.Length = 0 then Name = "SubscriptionPostalZoneDetails"
        CALNENIXNamespace = NamespaceEnum.SubscriptionInfo
        _ListInterface = GetType(CALNENIX.API.SubscriptionInfo.ISubscriptionPostalZoneDetails)
        ' The concrete list and item types are looked up from their interfaces at run time, so
        ' this class never names the implementing classes directly.
        _ListType = App.GetAPITypeForInterface(_ListInterface)

        _ItemInterface  = GetType(CALNENIX.API.SubscriptionInfo.ISubscriptionPostalZoneDetail)
        _ItemType = App.GetAPITypeForInterface(_ItemInterface)
    End Sub
#End Region

#Region "    Get Item"
    Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As API.SubscriptionInfo.ISubscriptionPostalZoneDetail
        Get
            ' An out-of-range index returns Nothing instead of throwing: with 3 items, indexes 0
            ' to 2 return an item, and -1 or 3 return Nothing.
            If nIndex >= 0 And nIndex < Items.Count Then Return CType(MyBase.Item(nIndex), API.SubscriptionInfo.ISubscriptionPostalZoneDetail)
            Return Nothing
        End Get
    End Property
#End Region

#Region "    Filling"
    Public overridable Overloads Sub Fill(   SubPostalZoneDetailId As Long)
        ' Reset clears earlier criteria first, so the single id condition does not combine with a
        ' previous filter. The id is passed as text, so 42 becomes "42", and the parameterless
        ' Fill then loads using this filter.
        Filter.Reset
        Filter.Add( "SubPostalZoneDetailId", CStr(SubPostalZoneDetailId))
        Fill()
    End Sub
#End Region

#Region "    IList methods"

    Public Function Add(Item As API.SubscriptionInfo.ISubscriptionPostalZoneDetail) As Integer _
        Implements API.SubscriptionInfo.ISubscriptionPostalZoneDetails.Add
        MyBase.Add(Item)
        ' The returned index is Count - 1 after the base Add, which is the last position. An item
        ' added to a collection of 2 therefore reports index 2.
        Return Count - 1
    End Function

    Public Function AddNew() As API.SubscriptionInfo.ISubscriptionPostalZoneDetail _
        Implements API.SubscriptionInfo.ISubscriptionPostalZoneDetails.AddNew
        Return CType(MyBase.AddNew(), API.SubscriptionInfo.ISubscriptionPostalZoneDetail)
    End Function
    Public Function CreateNew() As API.SubscriptionInfo.ISubscriptionPostalZoneDetail _
        Implements API.SubscriptionInfo.ISubscriptionPostalZoneDetails.CreateNew
        ' Unlike AddNew, which returns whatever the base AddNew produces, this builds the object
        ' through BaseCreateNew and sets IsNewObjectFlag itself before casting it to the item
        ' interface.
        Dim NewObj As IBusinessObject = BaseCreateNew()
        NewObj.IsNewObjectFlag = True
        Return CType(NewObj, API.SubscriptionInfo.ISubscriptionPostalZoneDetail)
    End Function


    Public Sub Remove(  Item As API.SubscriptionInfo.ISubscriptionPostalZoneDetail) _
        Implements API.SubscriptionInfo.ISubscriptionPostalZoneDetails.Remove
        MyBase.Remove( Item )
    End Sub

#End Region

#Region "    Schema"


    ''' <summary>
    ''' InitializeSchema reads _ListInterface.FullName, so it relies on InitializeClass having
    ''' already set _ListInterface. The schema is built in a local variable and becomes visible only
    ''' when it is added to Schemas at the end.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
        dim _schema as ISchema = new schema
        _schema.Name = _ListInterface.FullName
        _schema.ItemCaption = "Subscription Postal Zone Detail"
        _schema.TableName = "SUB_POSTAL_ZONE_DETAIL" 
        _schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table
        dim oCodeProperty as CodePropertyInfo 

        ' The detail id is the only property given a KeyPosition, which makes it the single-column
        ' key. It is also auto-numbered and required, limited to 0 through 999999999999, and
        ' read-only.
        Dim SubPostalZoneDetailIdProperty As New LongValuePropertyInfo
        with SubPostalZoneDetailIdProperty
        .Name                           = "SubPostalZoneDetailId"
        .ColumnName                     = "SUB_POSTAL_ZONE_DETAIL_ID"
        .Type                           = GetType(long)
        .PropertyType                   = PropertyTypeEnum.DataProperty
        .Caption                        = "Postal Zone Detail ID"
        .Description                    = "This value property displays the postal zone detail ID."
        .IsValueType                    = True
        .IsAutoNumbered                 = True
        .IsRequired                     = True
        .KeyPosition                    = 1
        .MinValue                       = 0L
        .MaxValue                       = 999999999999L
        .AccessModifier                 = AccessModifiers.ReadOnly
        .typeRef                        = "NUMERIC_ID"
        end with
        _schema.Add( SubPostalZoneDetailIdProperty )

        ' The low and high postal codes bound a range together. Both are plain strings of at most
        ' 15 characters, and neither is marked required.
        Dim DestPostalLowProperty  As New StringValuePropertyInfo
        With DestPostalLowProperty
            .Name = "DestPostalLow"
            .ColumnName = "DEST_POSTAL_LOW"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Postal Code Low"
            .Description = "This value property displays the lowest postal code the subscription is going to be sent to."
            .IsValueType = True
            .MaxLength = 15
            .AccessModifier = AccessModifiers.ReadOnly
            .typeRef = "POSTAL_CODE"
        End With
        _schema.Add(DestPostalLowProperty)

        Dim DestPostalHighProperty  As New StringValuePropertyInfo
        With DestPostalHighProperty
            .Name = "DestPostalHigh"
            .ColumnName = "DEST_POSTAL_HIGH"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Postal Code High"
            .Description = "This value property displays the highest postal code the subscription is going to be sent to."
            .IsValueType = True
            .MaxLength = 15
            .AccessModifier = AccessModifiers.ReadOnly
            .typeRef = "POSTAL_CODE"
        End With
        _schema.Add(DestPostalHighProperty)

        ' Cost accepts a symmetric range from -9999999999.99 to 9999999999.99, which allows
        ' negative amounts.
        Dim CostProperty As New DecimalValuePropertyInfo
        With CostProperty
            .Name               = "Cost"
            .ColumnName         = "COST"
            .Type               = GetType(Decimal)
            .PropertyType       = PropertyTypeEnum.DataProperty
            .Caption            = "Cost"
            .Description        = "This value property displays the cost."
            .IsValueType        = True
            .MinValue           = -9999999999.99D
            .MaxValue           = 9999999999.99D
            .AccessModifier     = AccessModifiers.ReadOnly
            .typeref            = "PRICE"
        End With
        _schema.Add( CostProperty)

        ' AddedBy is required, uppercased and limited to 20 characters. The matching ChangedBy
        ' below has the same length and case rule but is not required.
        Dim AddedByProperty as new StringValuePropertyInfo
        with AddedByProperty
        .Name                           = "AddedBy"
        .ColumnName                     = "ADDOPER"
        .Type                           = GetType(String)
        .PropertyType                   = PropertyTypeEnum.DataProperty
        .Caption                        = "Added by"
        .Description                    = "This value property displays the name of the person who added the record."
        .IsValueType                    = True
        .IsRequired                     = True
        .MaxLength                      = 20
        .Capitalization                 = CapitalizationRuleEnum.Uppercase
        .AccessModifier                 = AccessModifiers.ReadOnly
        .typeRef                        = "USER_ID"
        end with
        _schema.Add( AddedByProperty)

        ' AddedOn and ChangedOn carry no range or required flag, unlike the numeric and user
        ' properties.
        Dim AddedOnProperty as new DateValuePropertyInfo
        with AddedOnProperty
        .Name                           = "AddedOn"
        .ColumnName                     = "ADDDATE"
        .Type                           = GetType(System.DateTime)
        .PropertyType                   = PropertyTypeEnum.DataProperty
        .Caption                        = "Added on"
        .Description                    = "This value property displays the date the record was added."
        .IsValueType                    = True
        .AccessModifier                 = AccessModifiers.ReadOnly
        .typeRef                        = "datetime"
        end with
        _schema.Add( AddedOnProperty)

        Dim ChangedByProperty as new StringValuePropertyInfo
        with ChangedByProperty
        .Name                           = "ChangedBy"
        .ColumnName                     = "MODOPER"
        .Type                           = GetType(String)
        .PropertyType                   = PropertyTypeEnum.DataProperty
        .Caption                        = "Modified by"
        .Description                    = "This value property displays the name of the person who last modified the record."
        .IsValueType                    = True
        .MaxLength                      = 20
        .Capitalization                 = CapitalizationRuleEnum.Uppercase
        .AccessModifier                 = AccessModifiers.ReadOnly
        .typeRef                        = "USER_ID"
        end with
        _schema.Add( ChangedByProperty)

        Dim ChangedOnProperty as new DateValuePropertyInfo
        with ChangedOnProperty
        .Name                           = "ChangedOn"
        .ColumnName                     = "MODDATE"
        .Type                           = GetType(System.DateTime)
        .PropertyType                   = PropertyTypeEnum.DataProperty
        .Caption                        = "Modified on"
        .Description                    = "This value property displays the date the record was last modified."
        .IsValueType                    = True
        .AccessModifier                 = AccessModifiers.ReadOnly
        .typeRef                        = "datetime"
        end with
        _schema.Add( ChangedOnProperty)

        ' ConcurrencyId shares the 0 through 999999999999 range of the key, but it is neither
        ' required nor auto-numbered.
        dim ConcurrencyIdProperty as new LongValuePropertyInfo 
        with ConcurrencyIdProperty
        .Name                           = "ConcurrencyId"
        .ColumnName                     = "CONCURRENCY_ID"
        .Type                           = GetType(long)
        .PropertyType                   = PropertyTypeEnum.DataProperty
        .Caption                        = "Concurrency ID"
        .Description                    = "This value property displays the concurrency ID."
        .IsValueType                    = True
        .MinValue                       = 0L
        .MaxValue                       = 999999999999L
        .AccessModifier                 = AccessModifiers.ReadOnly
        .typeRef                        = "CONCURRENCY_ID"
        end with
        _schema.Add( ConcurrencyIdProperty )

        ' ZoneId is uppercased like the user columns, but it sets no MaxLength, unlike the other
        ' string properties here.
        Dim ZoneIdProperty As New StringValuePropertyInfo
        with ZoneIdProperty
        .Name                           = "ZoneId"
        .ColumnName                     = "ZONE_ID"
        .Type                           = GetType(String)
        .PropertyType                   = PropertyTypeEnum.DataProperty
        .Caption                        = "Zone"
        .Description                    = "This value property displays the zone ID."
        .IsValueType                    = True
        .Capitalization                 = CapitalizationRuleEnum.Uppercase
        .AccessModifier                 = AccessModifiers.ReadOnly
        .typeRef                        = "CODE_CODE"
        End With
        _schema.Add( ZoneIdProperty )

        ' oCodeProperty is reused as a variable, but each block assigns a new CodePropertyInfo, so
        ' properties already added to the schema are not changed by later blocks. Ship-Via codes
        ' are drawn from Subsystem "ORD" and Type "SHIP_VIA", and the property is required and
        ' available for advanced search.
        oCodeProperty = new CodePropertyInfo
        With oCodeProperty
        .Name                           = "ShipViaCode"
        .columnName                     = "SHIP_VIA_CODE"
        .IsValueType                    = true
        .PropertyType                   = PropertyTypeEnum.CodeProperty
        .Type                           = GetType(AppCode)
        .Caption                        = "Ship-Via"
        .Description                    = "This code properyt displays the Ship-Via code."
        .IsRequired                     = True
        .IsAvailableForAdvancedSearch   = true
        .AccessModifier                 = AccessModifiers.ReadOnly
        .Parameters.Add(new CodeParameter("Subsystem", "ORD", False))
        .Parameters.Add(new CodeParameter("Type", "SHIP_VIA", False))
        end with
        _schema.Add(oCodeProperty)

        ' Ship location codes use Subsystem "SUB" with Type "SHIP_LOCATION", whereas Ship-Via uses
        ' "ORD". That is the only difference between the two code parameter sets apart from the
        ' type name.
        oCodeProperty = new CodePropertyInfo
        With oCodeProperty
        .Name                           = "ShipLocationCode"
        .columnName                     = "SHIP_LOCATION_CODE"
        .IsValueType                    = true
        .PropertyType                   = PropertyTypeEnum.CodeProperty
        .Type                           = GetType(AppCode)
        .Caption                        = "Ship Location"
        .Description                    = "This code property displays the Shipping Location code."
        .IsRequired                     = True
        .IsAvailableForAdvancedSearch   = true
        .AccessModifier                 = AccessModifiers.ReadOnly
        .Parameters.Add(new CodeParameter("Subsystem", "SUB", False))
        .Parameters.Add(new CodeParameter("Type", "SHIP_LOCATION", False))
        end with
        _schema.Add(oCodeProperty)

        ' The two country properties use the CountryCode type and add no parameters. Neither is
        ' required, and only the ship country is marked for advanced search.
        oCodeProperty = new CodePropertyInfo
        With oCodeProperty
        .Name                           = "ShipCountryCode"
        .columnName                     = "SHIP_COUNTRY_CODE"
        .IsValueType                    = true
        .PropertyType                   = PropertyTypeEnum.CodeProperty
        .Type                           = GetType(CountryCode)
        .Caption                        = "Ship Country"
        .Description                    = "This code property displays the Shipping Country code."
        .IsAvailableForAdvancedSearch   = true
        .AccessModifier                 = AccessModifiers.ReadOnly
        end with
        _schema.Add(oCodeProperty)

        oCodeProperty = new CodePropertyInfo
        With oCodeProperty
        .Name                           = "DestCountryCode"
        .columnName                     = "DEST_COUNTRY_CODE"
        .IsValueType                    = true
        .PropertyType                   = PropertyTypeEnum.CodeProperty
        .Type                           = GetType(CountryCode)
        .Caption                        = "Dest Country"
        .Description                    = "This code property displays the Destination Country code."
        .AccessModifier                 = AccessModifiers.ReadOnly
        end with
        _schema.Add(oCodeProperty)

        ' StateCode is the only property that sets a DatabaseFillPriority, here Medium.
        oCodeProperty = new CodePropertyInfo
        With oCodeProperty
        .Name = "StateCode"
        .columnName = "STATE_CODE"
        .IsValueType = true
        .PropertyType = PropertyTypeEnum.CodeProperty
        .Type = GetType(StateCode)
        .Caption = "State"
        .Description = "This Code property display the state code."
        .DatabaseFillPriority = DatabasePropertyLoadPriority.Medium
        .AccessModifier = AccessModifiers.ReadOnly
        ' Here the parameter value names this schema's DEST_COUNTRY_CODE column instead of a fixed
        ' code, and the third argument is True where the fixed parameters above pass False.
        .Parameters.Add(New CodeParameter("COUNTRY_CODE", "DEST_COUNTRY_CODE", true))
        End With
        _schema.Add(oCodeProperty)

        ' Registration happens only after every property has been added, so Schemas never holds a
        ' partly built schema from this method.
        Schemas.add(_schema)
    End Sub
#End Region

#Region "    PropertyDescriptors"
    ''' <summary>
    ''' This shared method needs no instance. It resolves the item type the same way InitializeClass
    ''' does and hands the descriptor question to that type.
    ''' </summary>
    Public shared function PropertyDescriptors() as PropertyDescriptorCollection

        Dim oMethod as  System.Reflection.MethodInfo
        Dim oType as System.Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.SubscriptionInfo.ISubscriptionPostalZoneDetail))
        ' FlattenHierarchy lets GetMethod find a public static PropertyDescriptors declared on a
        ' base class of the item type, not only one declared on the item type itself.
        oMethod = oType.GetMethod("PropertyDescriptors",  _
            System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)

        ' When the item type has no such static method, the descriptors come from
        ' TypeDescriptor.GetProperties for that type.
        If oMethod Is nothing
            return TypeDescriptor.GetProperties(oType)
        End if

        ' The static method is invoked with no target and no arguments. CType throws
        ' InvalidCastException if it returns something other than a PropertyDescriptorCollection.
        return CType (oMethod.Invoke(nothing, nothing), System.ComponentModel.PropertyDescriptorCollection)
    end function
#End Region
End Class
End Namespace
