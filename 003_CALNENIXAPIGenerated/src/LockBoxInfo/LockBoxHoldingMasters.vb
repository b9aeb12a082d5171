' Provides a typed, data-bindable collection of lock-box holding master records built on the
' shared business-object collection base. InitializeClass resolves the concrete list and item
' types from their interfaces through Global.App, and InitializeSchema then builds the table
' mapping from the list interface it stored. The mapping covers columns, the four-part key, value
' ranges, and links to detail rows and to an AR batch. The four-argument Fill resets the inherited
' Filter, loads the key values into it and then runs the parameterless Fill. The typed Item, Add,
' AddNew, CreateNew and Remove members wrap the base members and cast to or from
' ILockBoxHoldingMaster.
Imports System.Collections.Generic
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace LockBoxInfo
  ''' <summary>
  ''' Serializable works with the SerializationInfo constructor below so instances can pass through
  ''' .NET serialization. ListBindable and Bindable expose the collection to component-model data
  ''' binding as a list.
  ''' </summary>
  <Serializable()> _
  <System.ComponentModel.ListBindable(True)> _
  <System.ComponentModel.Bindable(True)> _
  <System.ComponentModel.Description("A collection of LockBoxHoldingMaster objects.")> _
  Public Class LockBoxHoldingMasters
    Inherits CALNENIX.API.Core.BusinessObjectCollection
    Implements CALNENIX.API.LockBoxInfo.ILockBoxHoldingMasters

    ''' <summary>
    ''' Takes the base class's default setup; InitializeClass still supplies the name and types.
    ''' </summary>
    Public Sub New()
      MyBase.New()
    End Sub

    ''' <summary>
    ''' Scopes the collection to an organization and org unit by passing both identifiers to the
    ''' base constructor.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      MyBase.new(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Used when the collection hangs under another business object; the name passed here survives
    ''' InitializeClass because that method only sets a name when it is empty.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
      MyBase.new(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Deserialization constructor that the Serializable pattern needs; all state restoration is
    ''' left to the base class.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.new(info, context)
    End Sub

    ''' <summary>
    ''' Sets the default name only when none was supplied, so a name from the (Name, ParentObject)
    ''' constructor is kept. The four type fields set here are read later by InitializeSchema and by
    ''' the typed members.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
      If (Me.Name.Length = 0) Then
        Me.Name = "LockBoxHoldingMasters"
      End If
      Me.CALNENIXNamespace = NamespaceEnum.LockBoxInfo
      Me._ListInterface = GetType(CALNENIX.API.LockBoxInfo.ILockBoxHoldingMasters)
      ' The concrete list and item classes are looked up from their interfaces at run time rather
      ' than referenced directly, so the class behind each interface is decided by Global.App's
      ' mapping.
      Me._ListType = [Global].App.GetAPITypeForInterface(Me._ListInterface)
      Me._ItemInterface = GetType(CALNENIX.API.LockBoxInfo.ILockBoxHoldingMaster)
      Me._ItemType = [Global].App.GetAPITypeForInterface(Me._ItemInterface)
    End Sub

    ''' <summary>
    ''' Out-of-range indexes return Nothing instead of throwing. With three items, indexes 0 to 2
    ''' return records, while 3 or -1 return Nothing. Both bounds are tested because Or evaluates
    ''' both comparisons.
    ''' </summary>
    Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.LockBoxInfo.ILockBoxHoldingMaster Implements CALNENIX.API.LockBoxInfo.ILockBoxHoldingMasters.Item
      Get
        If nIndex < 0 Or nIndex >= Me.Items.Count Then
          Return Nothing
        Else
          ' DirectCast throws InvalidCastException if a stored item does not implement
          ' ILockBoxHoldingMaster.
          Return DirectCast(Me.Items(nIndex), CALNENIX.API.LockBoxInfo.ILockBoxHoldingMaster)
        End If
      End Get
    End Property

    ''' <summary>
    ''' Loads the records matching one full key of organization, org unit, batch and file. The
    ''' arguments are passed on unchecked, so a Nothing or empty string goes into the filter as
    ''' given.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal OrganizationId As System.String, ByVal OrganizationUnitId As System.String, ByVal Batch As System.String, FileId As Int64) Implements CALNENIX.API.LockBoxInfo.ILockBoxHoldingMasters.Fill
      ' Resetting first stops criteria from an earlier Fill or caller from being combined with
      ' this key.
      Me.Filter.Reset()
      Me.Filter.Add("OrganizationId", OrganizationId)
      Me.Filter.Add("OrganizationUnitId", OrganizationUnitId)
      Me.Filter.Add("Batch", Batch)
      ' The filter takes strings, so the Int64 is converted with CStr; for example, FileId 42
      ' becomes "42".
      Me.Filter.Add("FileId", CStr(FileId))
      ' Must come after the filter is built, because the parameterless Fill runs with whatever
      ' Filter holds at that moment.
      Me.Fill()
    End Sub
    ''' <summary>
    ''' Returns Count - 1, which is the new item's index only when the base Add appends at the end.
    ''' For example, two items before the call give a count of 3 and a return value of 2.
    ''' </summary>
    Public Shadows Function Add(ByVal Item As CALNENIX.API.LockBoxInfo.ILockBoxHoldingMaster) As Integer Implements CALNENIX.API.LockBoxInfo.ILockBoxHoldingMasters.Add
      MyBase.Add(Item)
      Return Me.Count - 1
    End Function

    ''' <summary>
    ''' Casts whatever the base AddNew produces, so it throws if that object does not implement
    ''' ILockBoxHoldingMaster.
    ''' </summary>
    Public Shadows Function [AddNew]() As CALNENIX.API.LockBoxInfo.ILockBoxHoldingMaster Implements CALNENIX.API.LockBoxInfo.ILockBoxHoldingMasters.AddNew
      Return DirectCast(MyBase.AddNew, CALNENIX.API.LockBoxInfo.ILockBoxHoldingMaster)
    End Function

    ''' <summary>
    ''' Sets the new-object flag on the created object before returning it typed, unlike AddNew,
    ''' which returns the base result unchanged.
    ''' </summary>
    Public Shadows Function CreateNew() As CALNENIX.API.LockBoxInfo.ILockBoxHoldingMaster Implements CALNENIX.API.LockBoxInfo.ILockBoxHoldingMasters.CreateNew
      Dim obj As IBusinessObject = BaseCreateNew()
      obj.IsNewObjectFlag = True
      Return DirectCast(obj, CALNENIX.API.LockBoxInfo.ILockBoxHoldingMaster)
    End Function

    Public Shadows Sub Remove(ByVal Item As CALNENIX.API.LockBoxInfo.ILockBoxHoldingMaster) Implements CALNENIX.API.LockBoxInfo.ILockBoxHoldingMasters.Remove
      MyBase.Remove(Item)
    End Sub

    ''' <summary>
    ''' Builds the one schema for this collection, mapping each property to a column of
    ''' LCK_HOLDING_MASTER with its type, limits and caption. Properties are added in the order
    ''' written, and the last two are relationships rather than columns.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
      Dim propLockBoxHoldingMaster As IPropertyInfo
      Dim oSchema As CALNENIX.API.Core.ISchema = New CALNENIX.API.Core.Schema()
      With oSchema
        ' The schema name comes from _ListInterface, so InitializeClass must have run before this
        ' method or the field is unset.
        .Name = Me._ListInterface.FullName
        .ItemCaption = "LockBox Holding Master"
        .TableName = "LCK_HOLDING_MASTER"
        .DatabaseObjectType = DatabaseObjectTypeEnum.Table

        propLockBoxHoldingMaster = New StringValuePropertyInfo()
        With DirectCast(propLockBoxHoldingMaster, StringValuePropertyInfo)
          .Name = "OrganizationId"
          .ColumnName = "ORG_ID"
          .Type = GetType(String)
          .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
          .Caption = "Organization"
          .Description = "Organization"
          .IsValueType = True
          .IsRequired = True
          .IsReadOnly.OnUpdate = True
          ' Key positions 1 to 4 make OrganizationId, OrganizationUnitId, Batch and FileId the
          ' composite key. Each key part is required and marked read-only on update, so it can be
          ' set on insert but not changed afterwards.
          .KeyPosition = 1
          .MaxLength = 8
          ' Values for the uppercase string properties are uppercased.
          .Capitalization = CapitalizationRuleEnum.UpperCase
          .AccessModifier = AccessModifiers.Private
          .TypeRef = "ORG"
        End With
        .Add(propLockBoxHoldingMaster)
        propLockBoxHoldingMaster = New StringValuePropertyInfo()
        With DirectCast(propLockBoxHoldingMaster, StringValuePropertyInfo)
          .Name = "OrganizationUnitId"
          .ColumnName = "ORG_UNIT_ID"
          .Type = GetType(String)
          .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
          .Caption = "Org Unit"
          .Description = "Org Unit"
          .IsValueType = True
          .IsRequired = True
          .IsReadOnly.OnUpdate = True
          .KeyPosition = 2
          .MaxLength = 8
          .Capitalization = CapitalizationRuleEnum.UpperCase
          .AccessModifier = AccessModifiers.Private
          .TypeRef = "ORG"
        End With
        .Add(propLockBoxHoldingMaster)
        propLockBoxHoldingMaster = New StringValuePropertyInfo()
        With DirectCast(propLockBoxHoldingMaster, StringValuePropertyInfo)
          .Name = "Batch"
          .ColumnName = "BATCH"
          .Type = GetType(String)
          .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
          .Caption = "Batch"
          .Description = "Batch"
          .IsValueType = True
          .IsRequired = True
          .IsReadOnly.OnUpdate = True
          .KeyPosition = 3
          ' Batch allows 10 characters, while the organization and org unit keys allow 8.
          .MaxLength = 10
          .Capitalization = CapitalizationRuleEnum.UpperCase
          .AccessModifier = AccessModifiers.Private
          .TypeRef = "BATCH_ID"
        End With
        .Add(propLockBoxHoldingMaster)
        propLockBoxHoldingMaster = New LongValuePropertyInfo()
        With DirectCast(propLockBoxHoldingMaster, LongValuePropertyInfo)
          .Name = "FileId"
          .ColumnName = "FILE_ID"
          .Type = GetType(System.Int64)
          .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
          .Caption = "File ID"
          .Description = "File ID"
          .IsValueType = True
          .IsRequired = True
          .IsReadOnly.OnUpdate = True
          .KeyPosition = 4
          ' FileId must lie between 0 and 999999999999, which is at most twelve digits.
          .MinValue = 0
          .MaxValue = 999999999999
          .AccessModifier = AccessModifiers.Private
          .TypeRef = "NUMERIC_ID"
        End With
        .Add(propLockBoxHoldingMaster)
        propLockBoxHoldingMaster = New StringValuePropertyInfo()
        With DirectCast(propLockBoxHoldingMaster, StringValuePropertyInfo)
          .Name = "FileName"
          .ColumnName = "FILE_NAME"
          .Type = GetType(String)
          .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
          .Caption = "File Name"
          .Description = "File Name"
          .IsValueType = True
          ' FileName is required but is not a key part and is not read-only on update, so it can
          ' be edited after insert.
          .IsRequired = True
          .MaxLength = 200
          .AccessModifier = AccessModifiers.Private
          .TypeRef = "FILE_PATH"
        End With
        .Add(propLockBoxHoldingMaster)
        propLockBoxHoldingMaster = New LongValuePropertyInfo()
        With DirectCast(propLockBoxHoldingMaster, LongValuePropertyInfo)
          .Name = "CalculatedCount"
          .ColumnName = "CALCULATED_COUNT"
          .Type = GetType(System.Int64)
          .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
          .Caption = "Calculated Count"
          .Description = "Calculated Count"
          .IsValueType = True
          .DefaultValue = 0
          ' CalculatedCount, unlike FileId, accepts negative values, from -9999999999 to
          ' 9999999999, and defaults to 0.
          .MinValue = -9999999999
          .MaxValue = 9999999999
          .AccessModifier = AccessModifiers.Private
          .TypeRef = "numeric"
        End With
        .Add(propLockBoxHoldingMaster)
        propLockBoxHoldingMaster = New DecimalValuePropertyInfo()
        With DirectCast(propLockBoxHoldingMaster, DecimalValuePropertyInfo)
          .Name = "BaseCalculatedAmount"
          .ColumnName = "BASE_CALCULATED_AMOUNT"
          .Type = GetType(System.Decimal)
          .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
          .Caption = "Base Calculated Amount"
          .Description = "Base Calculated Amount"
          .IsValueType = True
          .DefaultValue = 0
          ' Both amount properties allow two decimal places and thirteen integer digits either
          ' side of zero, and default to 0.
          .MinValue = -9999999999999.99D
          .MaxValue = 9999999999999.99D
          .AccessModifier = AccessModifiers.Private
          .TypeRef = "AMOUNT"
        End With
        .Add(propLockBoxHoldingMaster)
        propLockBoxHoldingMaster = New DecimalValuePropertyInfo()
        With DirectCast(propLockBoxHoldingMaster, DecimalValuePropertyInfo)
          .Name = "ActualCalculatedAmount"
          .ColumnName = "ACTUAL_CALCULATED_AMOUNT"
          .Type = GetType(System.Decimal)
          .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
          .Caption = "Actual Calculated Amount"
          .Description = "Actual Calculated Amount"
          .IsValueType = True
          .DefaultValue = 0
          .MinValue = -9999999999999.99D
          .MaxValue = 9999999999999.99D
          .AccessModifier = AccessModifiers.Private
          .TypeRef = "AMOUNT"
        End With
        .Add(propLockBoxHoldingMaster)
        propLockBoxHoldingMaster = New BooleanValuePropertyInfo()
        With DirectCast(propLockBoxHoldingMaster, BooleanValuePropertyInfo)
          .Name = "PostedFlag"
          .ColumnName = "POSTED_FLAG"
          .Type = GetType(System.Boolean)
          .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
          .Caption = "Posted"
          .Description = "Posted"
          .IsValueType = True
          ' PostedFlag defaults to False, and in this schema it is the only property marked as
          ' available for advanced search.
          .DefaultValue = False
          .AccessModifier = AccessModifiers.Private
          .TypeRef = "YES_NO"
          .IsAvailableforAdvancedSearch = True
        End With
        .Add(propLockBoxHoldingMaster)
        propLockBoxHoldingMaster = New StringValuePropertyInfo()
        With DirectCast(propLockBoxHoldingMaster, StringValuePropertyInfo)
          .Name = "AddedBy"
          .ColumnName = "ADDOPER"
          .Type = GetType(String)
          .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
          .Caption = "Added by"
          .Description = "Added by"
          .IsValueType = True
          ' AddedBy is required, but ChangedBy below is not, so a row that has never been modified
          ' can leave ChangedBy empty.
          .IsRequired = True
          .MaxLength = 20
          .Capitalization = CapitalizationRuleEnum.UpperCase
          .AccessModifier = AccessModifiers.Private
          .TypeRef = "USER_ID"
        End With
        .Add(propLockBoxHoldingMaster)
        propLockBoxHoldingMaster = New DateValuePropertyInfo()
        With DirectCast(propLockBoxHoldingMaster, DateValuePropertyInfo)
          ' AddedOn and ChangedOn have no default and no range here; their values depend entirely
          ' on the caller or on other code.
          .Name = "AddedOn"
          .ColumnName = "ADDDATE"
          .Type = GetType(System.DateTime)
          .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
          .Caption = "Added on"
          .Description = "Added on"
          .IsValueType = True
          .AccessModifier = AccessModifiers.Private
          .TypeRef = "datetime"
        End With
        .Add(propLockBoxHoldingMaster)
        propLockBoxHoldingMaster = New StringValuePropertyInfo()
        With DirectCast(propLockBoxHoldingMaster, StringValuePropertyInfo)
          .Name = "ChangedBy"
          .ColumnName = "MODOPER"
          .Type = GetType(String)
          .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
          .Caption = "Modified by"
          .Description = "Modified by"
          .IsValueType = True
          .MaxLength = 20
          .Capitalization = CapitalizationRuleEnum.UpperCase
          .AccessModifier = AccessModifiers.Private
          .TypeRef = "USER_ID"
        End With
        .Add(propLockBoxHoldingMaster)
        propLockBoxHoldingMaster = New DateValuePropertyInfo()
        With DirectCast(propLockBoxHoldingMaster, DateValuePropertyInfo)
          .Name = "ChangedOn"
          .ColumnName = "MODDATE"
          .Type = GetType(System.DateTime)
          .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
          .Caption = "Modified on"
          .Description = "Modified on"
          .IsValueType = True
          .AccessModifier = AccessModifiers.Private
          .TypeRef = "datetime"
        End With
        .Add(propLockBoxHoldingMaster)
        propLockBoxHoldingMaster = New LongValuePropertyInfo()
        With DirectCast(propLockBoxHoldingMaster, LongValuePropertyInfo)
          .Name = "ConcurrencyId"
          .ColumnName = "CONCURRENCY_ID"
          .Type = GetType(System.Int64)
          .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
          .Caption = "Concurrency ID"
          .Description = "Concurrency ID"
          .IsValueType = True
          ' ConcurrencyId starts at 0 and is limited to 0 through 999999999999.
          .DefaultValue = 0
          .MinValue = 0
          .MaxValue = 999999999999
          .AccessModifier = AccessModifiers.Private
          .TypeRef = "CONCURRENCY_ID"
        End With
        .Add(propLockBoxHoldingMaster)
        propLockBoxHoldingMaster = New StringValuePropertyInfo()
        With DirectCast(propLockBoxHoldingMaster, StringValuePropertyInfo)
          .Name = "DonationParentProduct"
          .ColumnName = "DONATION_PARENT_PRODUCT"
          .Type = GetType(String)
          .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
          .Caption = "Parent Product"
          .Description = "Donation Parent Product"
          .IsValueType = True
          .MaxLength = 24
          .Capitalization = CapitalizationRuleEnum.UpperCase
          .AccessModifier = AccessModifiers.Private
          .TypeRef = "PRODUCT_CODE"
        End With
        .Add(propLockBoxHoldingMaster)
        propLockBoxHoldingMaster = New StringValuePropertyInfo()
        With DirectCast(propLockBoxHoldingMaster, StringValuePropertyInfo)
          .Name = "DonationProductCode"
          .ColumnName = "DONATION_PRODUCT_CODE"
          .Type = GetType(String)
          .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
          .Caption = "Product Code"
          .Description = "Donation Product Code"
          .IsValueType = True
          .MaxLength = 24
          .Capitalization = CapitalizationRuleEnum.UpperCase
          .AccessModifier = AccessModifiers.Private
          .TypeRef = "PRODUCT_CODE"
        End With
        .Add(propLockBoxHoldingMaster)
        ' Code properties carry no MaxLength or TypeRef; their type, RateStructureList here and
        ' AppCode below, drives how values are handled.
        propLockBoxHoldingMaster = New CodePropertyInfo()
        With DirectCast(propLockBoxHoldingMaster, CodePropertyInfo)
          .Name = "DonationRateStructure"
          .ColumnName = "DONATION_RATE_STRUCTURE"
          .IsValueType = True
          .PropertyType = PropertyTypeEnum.Code
          .Type = GetType(RateStructureList)
          .Caption = "Rate Structure"
          .Description = ""
          .AccessModifier = AccessModifiers.Private
        End With
        .Add(propLockBoxHoldingMaster)
        propLockBoxHoldingMaster = New CodePropertyInfo()
        With DirectCast(propLockBoxHoldingMaster, CodePropertyInfo)
          .Name = "DonationRateCode"
          .ColumnName = "DONATION_RATE_CODE"
          .IsValueType = True
          .PropertyType = PropertyTypeEnum.Code
          .Type = GetType(AppCode)
          .Caption = "Rate Code"
          .Description = ""
          .AccessModifier = AccessModifiers.Private
          ' DonationRateCode passes Subsystem "Product" and Type "RATE" as parameters to its
          ' AppCode type, in the order shown.
          .Parameters.Add(New CodeParameter("Subsystem", "Product", False))
          .Parameters.Add(New CodeParameter("Type", "RATE", False))
        End With
        .Add(propLockBoxHoldingMaster)
        propLockBoxHoldingMaster = New ListPropertyInfo()
        With DirectCast(propLockBoxHoldingMaster, ListPropertyInfo)
          ' Details is a containment list of ILockBoxHoldingDetails, joined on all four key
          ' fields. Each detail row therefore belongs to exactly one master row.
          .Name = "Details"
          .Type = GetType(CALNENIX.API.LockBoxInfo.ILockBoxHoldingDetails)
          .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
          .Caption = ""
          .Description = ""
          .IsValueType = False
          With .Relationship
            .TargetCollectionInterface = GetType(CALNENIX.API.LockBoxInfo.ILockBoxHoldingDetails)
            .MinOccurs = 0
            .MaxOccurs = 0
            ' Each pair links a master property to the detail property of the same name, and the
            ' key value is passed to the child through the DisplayPropertyChange propagation flag.
            .Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.DisplayPropertyChange))
            .Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.DisplayPropertyChange))
            .Add(New RelationshipPair("Batch", "Batch", True, ValuePropogationFlags.DisplayPropertyChange))
            .Add(New RelationshipPair("FileId", "FileId", True, ValuePropogationFlags.DisplayPropertyChange))
            .RelationshipType = RelationshipTypeEnum.Containment
          End With
          .AccessModifier = AccessModifiers.Private
        End With
        .Add(propLockBoxHoldingMaster)
        propLockBoxHoldingMaster = New ListPropertyInfo()
        With DirectCast(propLockBoxHoldingMaster, ListPropertyInfo)
          ' BatchInfo associates with at most one AR batch and joins on only three fields, leaving
          ' out FileId. Masters from different files in the same batch therefore point to the same
          ' batch record.
          .Name = "BatchInfo"
          .Type = GetType(CALNENIX.API.AccountingInfo.IARBatch)
          .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
          .Caption = "Batch Information"
          .Description = "Batch Information"
          .IsValueType = False
          With .Relationship
            .TargetCollectionInterface = GetType(CALNENIX.API.AccountingInfo.IARBatches)
            .MinOccurs = 0
            .MaxOccurs = 1
            .Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.DisplayPropertyChange))
            .Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.DisplayPropertyChange))
            .Add(New RelationshipPair("Batch", "Batch", True, ValuePropogationFlags.DisplayPropertyChange))
            .RelationshipType = RelationshipTypeEnum.Association
          End With
          .AccessModifier = AccessModifiers.Private
        End With
        .Add(propLockBoxHoldingMaster)
      End With
      ' Registers the finished schema with the collection's Schemas.
      Schemas.Add(oSchema)
    End Sub

    ''' <summary>
    ''' Returns the property descriptors of the concrete item type. It uses that type's own public
    ''' static PropertyDescriptors method when one exists, and otherwise falls back to
    ''' TypeDescriptor.GetProperties.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
      Dim oType As System.Type
      Dim method As System.Reflection.MethodInfo
      oType = [Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.LockBoxInfo.ILockBoxHoldingMaster))
      ' FlattenHierarchy lets the lookup also find a public static PropertyDescriptors declared on
      ' a base class of the item type.
      method = oType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
      If method Is Nothing Then
        Return System.ComponentModel.TypeDescriptor.GetProperties(oType)
      Else
        ' The method is static and takes no arguments, so it is invoked with Nothing for both the
        ' target and the argument list. DirectCast throws if it returns anything other than a
        ' PropertyDescriptorCollection.
        Return DirectCast(method.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
      End If

    End Function

  End Class
End Namespace
