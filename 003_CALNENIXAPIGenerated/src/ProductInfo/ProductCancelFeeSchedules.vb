' A typed collection of product cancel fee schedule business objects, built on
' BusinessObjectCollection and exposed through IProductCancelFeeSchedules. InitializeClass maps
' the list and item interfaces to concrete types through [Global].App. InitializeSchema then
' describes the Product_Cancel_Fee_Schedule table: its three key columns, audit and concurrency
' fields, two code lookups and two child list relationships. Fill turns the three key values into
' filter entries and hands loading to the base Fill. The add, create and remove members cast
' between base objects and the typed item interface, and the shared PropertyDescriptors resolves
' the item type on its own.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.ProductInfo
Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports CALNENIX.Enumerations

Namespace ProductInfo
  ''' <summary>
  ''' Marked serializable so that it matches the serialization constructor below, and bindable so
  ''' that the list can be bound as a data source.
  ''' </summary>
  <Serializable()>
  <Description("A collection of Product Cancel Fee Schedule objects")>
  <Bindable(True), ListBindable(True)>
  Public Class ProductCancelFeeSchedules
    Inherits BusinessObjectCollection
    Implements IProductCancelFeeSchedules

#Region " Constructor Code "
    ''' <summary>
    ''' Each constructor only forwards to the matching base constructor, and the class keeps no
    ''' fields of its own.
    ''' </summary>
    Public Sub New()
      MyBase.New()
    End Sub

    ''' <summary>
    ''' Passes the organization and organization unit scoping values straight to the base
    ''' collection.
    ''' </summary>
    Public Sub New(OrgId As String, OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' A name given here is kept, because InitializeClass only supplies a default name when Name is
    ''' empty.
    ''' </summary>
    Public Sub New(Name As String, ParentObject As IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Serialization constructor
    ''' </summary>
    Public Sub New(info As SerializationInfo, context As StreamingContext)
      ' Rebuilds the collection from serialized data through the base class.
      MyBase.New(info, context)
    End Sub

#End Region

#Region " Class Initialization "
    ''' ***************************************************************************
    ''' <summary>
    ''' Initializes the class with default values.
    ''' </summary>
    ''' ***************************************************************************
    Protected Overrides Sub InitializeClass()
      ' The default name applies only when no name is set, so a name passed to a constructor is
      ' kept.
      If (Name.Length = 0) Then Name = "ProductCancelFeeSchedules"
      CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.ProductInfo

      ' _ListInterface is set here and also read by InitializeSchema as the schema name, so this
      ' step must run before the schema is built.
      _ListInterface = GetType(IProductCancelFeeSchedules)
      ' The concrete list type comes from the application's interface-to-type mapping rather than
      ' a fixed reference to this class.
      _ListType = [Global].App.GetAPITypeForInterface(_ListInterface)

      ' The item interface is resolved the same way, and the shared PropertyDescriptors repeats
      ' this lookup because it cannot read these instance fields.
      _ItemInterface = GetType(IProductCancelFeeSchedule)
      _ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)

    End Sub 'InitializeClass

#End Region

#Region " Public Read-Only Properties (IProductCancelFeeSchedule) "

#End Region

#Region " Public Methods "

    ''' <summary>
    ''' An index outside the list returns Nothing instead of throwing. With three items, indexes 0
    ''' to 2 return items, while -1 or 3 return Nothing.
    ''' </summary>
    Public ReadOnly Property Item(nIndex As Integer) As IProductCancelFeeSchedule Implements IProductCancelFeeSchedules.Item
      Get
        If nIndex >= 0 And nIndex < Items.Count Then
          Return CType(MyBase.Item(nIndex), IProductCancelFeeSchedule)
        End If
        Return Nothing
      End Get
    End Property

    Public Overridable Overloads Sub Fill(OrganizationId As String,
                                OrganizationUnitId As String,
                                ScheduleId As String) Implements IProductCancelFeeSchedules.Fill
      ' Clears earlier criteria so that a second Fill call does not stack its filter values on top
      ' of the first.
      Filter.Reset()

      ' These three filter names match the schema properties at key positions 1 to 3, so a fill
      ' selects schedules by the full key.
      Filter.Add("OrganizationId", OrganizationId)
      Filter.Add("OrganizationUnitId", OrganizationUnitId)
      Filter.Add("ScheduleId", ScheduleId)

      ' Runs the base parameterless Fill, which loads using the filter just built.
      Fill()

    End Sub

    ''***************************************************************************
    ''<summary>
    ''Adds an object to the list
    ''</summary>
    ''Item to be added
    ''<returns>Integer: index of new item</returns>
    ''***************************************************************************
    Public Function Add(Item As IProductCancelFeeSchedule) As Integer Implements IProductCancelFeeSchedules.Add
      ' The returned index is computed as Count - 1, which is the new item's position when the
      ' base Add appends at the end. For example, a list of 2 has Count 3 after the add, so 2 is
      ' returned.
      MyBase.Add(Item)
      Return Count - 1
    End Function 'Add

    ''***************************************************************************
    ''<summary>
    ''Adds a new item to the list
    ''</summary>
    ''<returns>IProductCancelFeeSchedule</returns>
    ''***************************************************************************
    Public Function AddNew() As IProductCancelFeeSchedule Implements IProductCancelFeeSchedules.AddNew
      ' Delegates creation to the base AddNew and casts the result to the typed item interface.
      Return CType(MyBase.AddNew, IProductCancelFeeSchedule)
    End Function 'AddNew

    ''***************************************************************************
    ''<summary>
    ''Creates a new ProductCancelFeeSchedule object and add it to the list
    ''</summary>
    ''<returns>IProductCancelFeeSchedule</returns>
    ''***************************************************************************
    Public Function CreateNew() As IProductCancelFeeSchedule Implements IProductCancelFeeSchedules.CreateNew
      Dim Item As IBusinessObject

      ' The object comes from the base BaseCreateNew, and this method then flags it explicitly as
      ' new before returning it.
      Item = MyBase.BaseCreateNew

      ' Sets the new-object flag on the created item so that it is marked as a new record.
      Item.IsNewObjectFlag = True

      Return CType(Item, IProductCancelFeeSchedule)
    End Function

    ''***************************************************************************
    ''<summary>
    ''Removes an item from the list
    ''</summary>
    ''Item to be removed
    ''***************************************************************************
    Public Sub Remove(Item As IProductCancelFeeSchedule) Implements IProductCancelFeeSchedules.Remove
      ' Removal is handled entirely by the base collection.
      MyBase.Remove(Item)
    End Sub

    Public Overridable Function CopyCancellationSchedule(SourceSchedule As IProductCancelFeeSchedule, NewScheduleId As String, NewScheduleDescr As String) As IProductCancelFeeSchedule Implements IProductCancelFeeSchedules.CopyCancellationSchedule
      Throw New NotImplementedException(" CopyCancellationSchedule is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

#End Region

#Region " Schema Definition "

    ''' <summary>
    ''' Builds a single schema that describes the table, its columns and its child relationships,
    ''' and registers it with the base at the end.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
      Dim oSchema As ISchema = New Schema()

      ' The schema is named after the list interface, so _ListInterface must already be set by
      ' InitializeClass.
      oSchema.Name = _ListInterface.FullName
      oSchema.ItemCaption = "Product Cancel Fee Schedule"
      oSchema.TableName = "Product_Cancel_Fee_Schedule"
      oSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

      ' This is the first key part. It is required, limited to 8 characters and stored upper case.
      Dim OrganizationId = New StringValuePropertyInfo() With {
          .Name = "OrganizationId",
          .ColumnName = "ORG_ID",
          .Type = GetType(String),
          .PropertyType = PropertyTypeEnum.DataProperty,
          .Caption = "Organization Id",
          .Description = "This value property displays the OrganizationID of the Product Fee Cancel Schedule.",
          .IsValueType = True,
          .IsRequired = True,
          .KeyPosition = 1,
          .MaxLength = 8,
          .Capitalization = CapitalizationRuleEnum.Upper,
          .AccessModifier = AccessModifiers.Public,
          .TypeRef = "ORG"
        }

      oSchema.Add(OrganizationId)

      ' This is the second key part and follows the same 8-character, upper-case rules as
      ' OrganizationId.
      Dim OrganizationUnitId = New StringValuePropertyInfo() With {
          .Name = "OrganizationUnitId",
          .ColumnName = "ORG_UNIT_ID",
          .Type = GetType(String),
          .PropertyType = PropertyTypeEnum.DataProperty,
          .Caption = "Organization Unit Id",
          .Description = "This value property displays the OrganizationUnitID of the Product Fee Cancel Schedule.",
          .IsValueType = True,
          .IsRequired = True,
          .KeyPosition = 2,
          .MaxLength = 8,
          .Capitalization = CapitalizationRuleEnum.Upper,
          .AccessModifier = AccessModifiers.Public,
          .TypeRef = "ORG"
        }

      oSchema.Add(OrganizationUnitId)

      ' This is the third key part. It is auto-numbered with the number generated upfront, and
      ' limited to 12 characters.
      Dim ScheduleId = New StringValuePropertyInfo() With {
          .Name = "ScheduleId",
          .ColumnName = "SCHEDULE_ID",
          .Type = GetType(String),
          .PropertyType = PropertyTypeEnum.DataProperty,
          .Caption = "Schedule ID",
          .Description = "This value property displays the ScheduleID of Product Cancel Fee Schedule.",
          .IsValueType = True,
          .IsAutoNumbered = True,
          .IsNumberGeneratedUpfront = True,
          .IsRequired = True,
          .KeyPosition = 3,
          .MaxLength = 12,
          .AccessModifier = AccessModifiers.Public,
          .TypeRef = "varchar"
        }
      ' Making the ScheduleId read-only on update keeps the key fixed once a record exists, which
      ' child rows joined on it depend on.
      ScheduleId.IsReadOnly.OnUpdate = True

      oSchema.Add(ScheduleId)

      ' New schedules default to active.
      Dim ActiveFlag = New BooleanValuePropertyInfo() With {
          .Name = "ActiveFlag",
          .ColumnName = "ACTIVE_FLAG",
          .Type = GetType(Boolean),
          .PropertyType = PropertyTypeEnum.DataProperty,
          .Caption = "Active",
          .Description = "This value property displays whether Product Cancel Fee Schedule is Active.",
          .IsValueType = True,
          .DefaultValue = True,
          .AccessModifier = AccessModifiers.Public,
          .TypeRef = "YES_NO"
        }

      oSchema.Add(ActiveFlag)

      ' The description is required and limited to 50 characters.
      Dim Description = New StringValuePropertyInfo() With {
          .Name = "Description",
          .ColumnName = "DESCR",
          .Type = GetType(String),
          .PropertyType = PropertyTypeEnum.DataProperty,
          .Caption = "Description",
          .Description = "This value properyt displays a description of the Product Cancel Fee Schedule.",
          .IsValueType = True,
          .IsRequired = True,
          .MaxLength = 50,
          .AccessModifier = AccessModifiers.Public,
          .TypeRef = "MEDIUM_DESCRIPTION"
        }

      oSchema.Add(Description)

      ' The creator and creation date are required, while the ChangedBy and ChangedOn pair below
      ' is optional, because a new record has no modifier yet.
      Dim AddedBy = New StringValuePropertyInfo() With {
          .Name = "AddedBy",
          .ColumnName = "ADDOPER",
          .Type = GetType(String),
          .PropertyType = PropertyTypeEnum.DataProperty,
          .Caption = "Added By",
          .Description = "This value property displays the name of the person who created the record.",
          .IsValueType = True,
          .IsRequired = True,
          .MaxLength = 20,
          .Capitalization = CapitalizationRuleEnum.Upper,
          .AccessModifier = AccessModifiers.Public,
          .TypeRef = "USER_ID"
        }

      oSchema.Add(AddedBy)

      Dim AddedOn = New DateValuePropertyInfo() With {
          .Name = "AddedOn",
          .ColumnName = "ADDDATE",
          .Type = GetType(Date),
          .PropertyType = PropertyTypeEnum.DataProperty,
          .Caption = "Added On",
          .Description = "This value property displays the date the record was created.",
          .IsValueType = True,
          .IsRequired = True,
          .AccessModifier = AccessModifiers.Public,
          .TypeRef = "datetime"
        }

      oSchema.Add(AddedOn)

      Dim ChangedBy = New StringValuePropertyInfo() With {
          .Name = "ChangedBy",
          .ColumnName = "MODOPER",
          .Type = GetType(String),
          .PropertyType = PropertyTypeEnum.DataProperty,
          .Caption = "Changed By",
          .Description = "This value property displays the name of the person who last modified the record.",
          .IsValueType = True,
          .MaxLength = 20,
          .Capitalization = CapitalizationRuleEnum.Upper,
          .AccessModifier = AccessModifiers.Public,
          .TypeRef = "USER_ID"
        }

      oSchema.Add(ChangedBy)

      Dim ChangedOn = New DateValuePropertyInfo() With {
          .Name = "ChangedOn",
          .ColumnName = "MODDATE",
          .Type = GetType(Date),
          .PropertyType = PropertyTypeEnum.DataProperty,
          .Caption = "Changed On",
          .Description = "This value property displays the date the record was last modified.",
          .IsValueType = True,
          .AccessModifier = AccessModifiers.Public,
          .TypeRef = "datetime"
        }

      oSchema.Add(ChangedOn)

      ' The value defaults to 0 and is bounded to plus or minus 999999999999, which is twelve
      ' nines on each side.
      Dim ConcurrencyId = New LongValuePropertyInfo() With {
          .Name = "ConcurrencyId",
          .ColumnName = "CONCURRENCY_ID",
          .Type = GetType(Long),
          .PropertyType = PropertyTypeEnum.DataProperty,
          .Caption = "Concurrency Id",
          .Description = "This value property displays the concurrency ID.",
          .IsValueType = True,
          .IsRequired = True,
          .DefaultValue = 0,
          .MinValue = -999999999999,
          .MaxValue = 999999999999,
          .AccessModifier = AccessModifiers.Public,
          .TypeRef = "CONCURRENCY_ID"
        }

      oSchema.Add(ConcurrencyId)

      ' This code property holds an AppCode value rather than a plain string, and the parameters
      ' below select which code list applies.
      Dim CancelFeeBasisCode = New CodePropertyInfo() With {
          .Name = "CancelFeeBasisCode",
          .ColumnName = "CANCEL_FEE_BASIS_CODE",
          .IsValueType = True,
          .PropertyType = PropertyTypeEnum.CodeProperty,
          .Type = GetType(AppCode),
          .Caption = "Cancel Fee Basis Code",
          .Description = "This code property displays the Cancel Fee Basis code.",
          .IsRequired = True,
          .IsAvailableforAdvancedSearch = True,
          .AccessModifier = AccessModifiers.Public}

      ' Restricts the lookup to codes of type CANCEL_FEE_BASIS in the ADV subsystem.
      CancelFeeBasisCode.Parameters.Add(New CodeParameter("Type", "CANCEL_FEE_BASIS", False))
      CancelFeeBasisCode.Parameters.Add(New CodeParameter("Subsystem", "ADV", False))
      oSchema.Add(CancelFeeBasisCode)

      Dim CancelFeeBasisUnitCode = New CodePropertyInfo() With {
          .Name = "CancelFeeBasisUnitCode",
          .ColumnName = "CANCEL_FEE_BASIS_UNIT_CODE",
          .IsValueType = True,
          .PropertyType = PropertyTypeEnum.CodeProperty,
          .Type = GetType(AppCode),
          .Caption = "Basis Unit",
          .Description = "This code property displays the Cancel Fee Basis Unit code.",
          .IsRequired = True,
          .IsAvailableforAdvancedSearch = True,
          .AccessModifier = AccessModifiers.Public}

      ' Uses the same lookup pattern as the basis code, this time with the CANCEL_FEE_BASIS_UNIT
      ' type.
      CancelFeeBasisUnitCode.Parameters.Add(New CodeParameter("Type", "CANCEL_FEE_BASIS_UNIT", False))
      CancelFeeBasisUnitCode.Parameters.Add(New CodeParameter("Subsystem", "ADV", False))
      oSchema.Add(CancelFeeBasisUnitCode)

      ' This list property has no ColumnName, because it is loaded through the relationship
      ' defined below rather than from a column of this table.
      Dim ScheduleDetail = New ListPropertyInfo() With {
          .Name = "ScheduleDetail",
          .Type = GetType(IProductCancelFeeScheduleDetails),
          .PropertyType = PropertyTypeEnum.ListProperty,
          .Caption = "Schedule Detail",
          .Description = "This list property displays details about the cancellation schedule.",
          .IsValueType = False,
          .AccessModifier = AccessModifiers.Public
        }

      ScheduleDetail.Relationship.TargetCollectionInterface = GetType(IProductCancelFeeScheduleDetails)
      ScheduleDetail.Relationship.MinOccurs = 0
      ScheduleDetail.Relationship.MaxOccurs = 0

      ' The detail rows join on all three key fields. OnAdd propagation passes the parent's key
      ' values to a detail item when it is added.
      ScheduleDetail.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.OnAdd))
      ScheduleDetail.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.OnAdd))
      ScheduleDetail.Relationship.Add(New RelationshipPair("ScheduleId", "ScheduleId", True, ValuePropogationFlags.OnAdd))
      ' Each schedule can own many detail rows.
      ScheduleDetail.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany

      oSchema.Add(ScheduleDetail)

      Dim ProductScheduleInfo = New ListPropertyInfo() With {
          .Name = "ProductScheduleInfo",
          .Type = GetType(IProductCancelFees),
          .PropertyType = PropertyTypeEnum.ListProperty,
          .Caption = "ProductScheduleInfo",
          .Description = "This list property displays information about the product cancellation schedule.",
          .IsValueType = False,
          .AccessModifier = AccessModifiers.Public
        }

      ProductScheduleInfo.Relationship.TargetCollectionInterface = GetType(IProductCancelFees)
      ProductScheduleInfo.Relationship.MinOccurs = 0
      ProductScheduleInfo.Relationship.MaxOccurs = 0

      ' This link matches on ScheduleId only and propagates nothing, so adding to this list does
      ' not copy the key.
      ProductScheduleInfo.Relationship.Add(New RelationshipPair("ScheduleId", "ScheduleId", True, ValuePropogationFlags.None))
      ProductScheduleInfo.Relationship.RelationshipType = RelationshipTypeEnum.OneToOne

      oSchema.Add(ProductScheduleInfo)

      ' Registers the finished schema with the base collection.
      MyBase.Schemas.Add(oSchema)
    End Sub

    ''' <summary>
    ''' Returns the property descriptors for the item type of this collection.
    ''' </summary>
    ''' <returns>A collection of custom property descriptors.</returns>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
      ' Because this method is shared, it resolves the item type again instead of reading
      ' _ItemType.
      Dim itemType As Type = [Global].App.GetAPITypeForInterface(GetType(IProductCancelFeeSchedule))

      ' FlattenHierarchy also finds a public static PropertyDescriptors method inherited from a
      ' base class of the item type.
      Dim propertyDescriptorMethod = itemType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.FlattenHierarchy)

      ' When the item type offers no such method, the standard TypeDescriptor reflection over its
      ' properties is used instead.
      If propertyDescriptorMethod Is Nothing Then
        Return TypeDescriptor.GetProperties(itemType)
      Else
        ' The method is invoked with no instance and no arguments, which matches the static,
        ' parameterless lookup above.
        Return CType(propertyDescriptorMethod.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
      End If
    End Function

#End Region

  End Class
End Namespace
