' Holds a typed list of exhibition booth request business objects on top of the base
' business-object collection, and describes how each item maps to the XBT_BOOTH_REQUEST table.
' InitializeClass sets a default name and resolves the list and item interfaces to concrete API
' types through App. InitializeSchema then builds one schema from those settings. It reads
' _ListInterface, so InitializeClass must have run first. The Item, Add, AddNew, CreateNew and
' Remove members wrap the base collection and cast results to the item interface, while Fill by id
' narrows the shared Filter before delegating to the parameterless Fill.
Option Strict On
Imports System.ComponentModel
Namespace ExhibitionInfo
  <Serializable()> _
  <Description("A collection of ExhibitionBoothRequest objects."), ListBindable(True), Bindable(True)> _
  Public Class ExhibitionBoothRequests
    Inherits Core.BusinessObjectCollection
    Implements API.ExhibitionInfo.IExhibitionBoothRequests

    ''' <summary>
    ''' Parameterless constructor; all setup is left to the base class.
    ''' </summary>
    Public Sub New()
    End Sub
    ''' <summary>
    ''' Passes the organization and organization unit identifiers straight to the base collection.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
    End Sub
    ''' <summary>
    ''' A name given here survives InitializeClass, which only assigns the default name when Name is
    ''' empty.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As Core.IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub
    ''' <summary>
    ''' Deserialization constructor required by the Serializable attribute; the stored state is
    ''' handed to the base class.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' The default name is applied only when Name has length zero, so a name passed to the
    ''' Name/ParentObject constructor is kept.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
      '------------------------------------------
      'ExhibitionInfo object constants
      '------------------------------------------

      If Me.Name.Length = 0 Then Me.Name = "ExhibitionBoothRequests"
      '------------------------------------------
      'ExhibitionInfo object variables
      '------------------------------------------
      CALNENIXNamespace = Enumerations.NamespaceEnum.ExhibitionInfo                           'Define the Namespace for the Object; e.g StudentApp
      ' Both interface fields and their resolved types are stored in base-class fields;
      ' InitializeSchema reads _ListInterface.FullName, so this must be set before the schema is
      ' built.
      _ListInterface = GetType(API.ExhibitionInfo.IExhibitionBoothRequests)
      _ListType = App.GetAPITypeForInterface(_ListInterface)
      _ItemInterface = GetType(API.ExhibitionInfo.IExhibitionBoothRequest)
      ' The item type is looked up from the interface rather than named directly, so the concrete
      ' class comes from whatever App maps to IExhibitionBoothRequest.
      _ItemType = App.GetAPITypeForInterface(_ItemInterface)

    End Sub
    ''' <summary>
    ''' Out-of-range indexes return Nothing instead of raising an error; with 3 items, indexes 0 to
    ''' 2 return items while -1 or 3 return Nothing.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal nIndex As Integer) As API.ExhibitionInfo.IExhibitionBoothRequest
      Get
        If (nIndex >= 0 And nIndex < Items.Count) Then
          Return CType(MyBase.Item(nIndex), API.ExhibitionInfo.IExhibitionBoothRequest)
        End If
        Return Nothing
      End Get
    End Property

    Overridable Overloads Sub Fill(ByVal ExhibitionBoothRequestId As Long)
      ' Resetting first drops any earlier criteria, so the fill is driven only by the id added
      ' next.
      Filter.Reset()
      ' The id is passed as text; for example 42 becomes the filter value "42" for the
      ' ExhibitionBoothRequestId property.
      Filter.Add("ExhibitionBoothRequestId", CStr(ExhibitionBoothRequestId))

      'Only one event should fire off the actual Fill method
      Fill()
    End Sub


    ''' <summary>
    ''' Returns Count - 1, the last index after the base Add; adding to a list that held 2 items
    ''' returns 2.
    ''' </summary>
    Overloads Function Add(ByVal Item As API.ExhibitionInfo.IExhibitionBoothRequest) As Integer
      MyBase.Add(Item)
      Return Me.Count - 1
    End Function
    Overloads Function AddNew() As API.ExhibitionInfo.IExhibitionBoothRequest
      ' The base result is cast to the item interface, so it fails if the base produces an object
      ' not implementing IExhibitionBoothRequest.
      Return CType(MyBase.AddNew(), API.ExhibitionInfo.IExhibitionBoothRequest)
    End Function
    Overloads Function CreateNew() As API.ExhibitionInfo.IExhibitionBoothRequest
      ' BaseCreateNew builds the item, and the flag is then set so the object is marked as new.
      Dim newItem As Core.IBusinessObject = BaseCreateNew()
      newItem.IsNewObjectFlag = True
      Return CType(newItem, API.ExhibitionInfo.IExhibitionBoothRequest)
    End Function
    Overloads Sub Remove(ByVal Item As API.ExhibitionInfo.IExhibitionBoothRequest)
      ' Typed overload so callers can pass the interface without casting.
      MyBase.Remove(Item)
    End Sub

    ''' <summary>
    ''' Builds the single schema for this collection: one property-info object per mapped column,
    ''' each with caption, type, limits and access settings, all added to one Schema that is
    ''' registered last.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
      '------------------------------------------------------------------------------
      'THIS SECTION IS USED TO INITIALIZE VALUE AND CODE PROPERTIES FOR THE SCHEMA
      '------------------------------------------------------------------------------

      Dim Schema As Core.ISchema = New Core.Schema()
      'Values
      Schema.Name = Me._ListInterface.FullName
      Schema.ItemCaption = "Exhibition Booth Request"
      ' Every ColumnName below is a column of this table, and DatabaseObjectType marks it as a
      ' table rather than another database object.
      Schema.TableName = "XBT_BOOTH_REQUEST"
      Schema.DatabaseObjectType = Core.DatabaseObjectTypeEnum.Table


      Dim pi As Core.LongValuePropertyInfo
      pi = New Core.LongValuePropertyInfo()
      With pi
        .Name = "ExhibitionBoothRequestId"
        .ColumnName = "XBT_BOOTH_REQUEST_ID"
        .Type = GetType(Long)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Booth Request Number"
        .Description = "This value property displays the exhibition booth request ID."
        .IsValueType = True
        ' The primary key is auto-numbered and sits at key position 1; its upper limit of twelve
        ' nines needs a Long, beyond Integer's range.
        .IsAutoNumbered = True
        .IsRequired = True
        .KeyPosition = 1
        .MinValue = 0
        .MaxValue = 999999999999
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly_
        .TypeRef = "NUMERIC_ID"
      End With
      Schema.Add(pi)
      ' ProductId is required; the Location code lookup further down is parameterized by this same
      ' property and column.
      Dim li As New Core.LongValuePropertyInfo
      With li
        .Name = "ProductId"
        .ColumnName = "PRODUCT_ID"
        .Type = GetType(Long)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Product ID"
        .Description = "This value property displays the product ID."
        .IsValueType = True
        .IsRequired = True
        .MinValue = 0
        .MaxValue = 999999999999
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly_
        .TypeRef = "NUMERIC_ID"
        .IsAvailableforAdvancedSearch = True
      End With
      Schema.Add(li)

      ' The exhibitor id is uppercased and configured for left padding with the character "0" and
      ' an empty prefix.
      Dim si As New Core.StringValuePropertyInfo
      With si
        .Name = "MasterCustomerId"
        .ColumnName = "MASTER_CUSTOMER_ID"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Exhibitor ID"
        .Description = "This value property displays the exhibitor customer ID."
        .IsValueType = True
        .IsRequired = True
        ' The maximum length comes from the runtime parameter CustomerIDLength, and the explicit
        ' CInt is needed under Option Strict On.
        .MaxLength = CInt(App.ApplicationRuntimeParameters.CustomerIDLength)
        .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
        .PaddingDirection = Enumerations.StringPaddingDirectionEnum.Padleft
        .PaddingCharacter = "0"c
        .PaddingPrefix = ""
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly_
        .TypeRef = "CUSTOMER_ID"
        .IsAvailableforAdvancedSearch = True
      End With
      Schema.Add(si)

      'Values
      Dim ii As New Core.IntegerValuePropertyInfo
      ' Sub ID is a required integer limited to 0 through 999.
      With ii
        .Name = "SubCustomerId"
        .ColumnName = "SUB_CUSTOMER_ID"
        .Type = GetType(Integer)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Sub ID"
        .Description = "This value property displays the exhibitor subcustomer ID."
        .IsValueType = True
        .IsRequired = True
        .MinValue = 0
        .MaxValue = 999
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly_
        .TypeRef = "SUB_SEQUENCE"
        .IsAvailableforAdvancedSearch = True
      End With
      Schema.Add(ii)

      'BoothNumber property
      Dim si1 As New Core.StringValuePropertyInfo
      ' Booth number is optional, limited to 6 characters and uppercased.
      With si1
        .Name = "BoothNumber"
        .ColumnName = "BOOTH_NO"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Booth Number"
        .Description = "This value property displays the booth number."
        .IsValueType = True
        .MaxLength = 6
        .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly_
        .TypeRef = "BOOTH_NUMBER"
        .IsAvailableforAdvancedSearch = True
      End With
      Schema.Add(si1)


      Dim si3 As New Core.StringValuePropertyInfo
      ' Booth size is optional free text of up to 20 characters with no capitalization rule.
      With si3
        .Name = "BoothSize"
        .ColumnName = "BOOTH_SIZE"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Booth Size"
        .Description = "This value property displays the booth's size."
        .IsValueType = True
        .MaxLength = 20
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly_
        .TypeRef = "varchar"
      End With
      Schema.Add(si3)

      'added by property
      Dim si5 As New Core.StringValuePropertyInfo
      ' AddedBy maps to ADDOPER and is required, unlike its counterpart ChangedBy.
      With si5
        .Name = "AddedBy"
        .ColumnName = "ADDOPER"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Added by"
        .Description = "This value property displays the name of the person who added the record."
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 20
        .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly_
        .TypeRef = "USER_ID"
      End With
      Schema.Add(si5)

      'added on property
      Dim dm As New Core.DateValuePropertyInfo
      ' Date the record was added, mapped to ADDDATE; not marked required.
      With dm
        .Name = "AddedOn"
        .ColumnName = "ADDDATE"
        .Type = GetType(DateTime)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Added on"
        .Description = "This value property displays the date the record was added."
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly_
        .TypeRef = "datetime"
      End With
      Schema.Add(dm)

      Dim si6 As New Core.StringValuePropertyInfo
      ' ChangedBy and ChangedOn map to MODOPER and MODDATE; neither is required.
      With si6
        .Name = "ChangedBy"
        .ColumnName = "MODOPER"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Modified by"
        .Description = "This value property displays the name of the person who last modified the record."
        .IsValueType = True
        .MaxLength = 20
        .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly_
        .TypeRef = "USER_ID"
      End With
      Schema.Add(si6)

      Dim dm1 As New Core.DateValuePropertyInfo
      With dm1
        .Name = "ChangedOn"
        .ColumnName = "MODDATE"
        .Type = GetType(DateTime)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Modified on"
        .Description = "This value property displays the date the record was last modified."
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly_
        .TypeRef = "datetime"
      End With
      Schema.Add(dm1)

      Dim li1 As New Core.LongValuePropertyInfo
      ' ConcurrencyId uses the same 0 to twelve-nines range as the key but is not required.
      With li1
        .Name = "ConcurrencyId"
        .ColumnName = "CONCURRENCY_ID"
        .Type = GetType(Long)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Concurrency ID"
        .Description = "This value property displays the concurrency ID."
        .IsValueType = True
        .MinValue = 0
        .MaxValue = 999999999999
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly_
        .TypeRef = "CONCURRENCY_ID"
      End With
      Schema.Add(li1)


      'Priority property
      Dim ii1 As New Core.IntegerValuePropertyInfo
      ' Priority is the only property here whose range allows negatives, from -999 to 999.
      With ii1
        .Name = "Priority"
        .ColumnName = "PRIORITY"
        .Type = GetType(Integer)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Priority"
        .Description = "This value property displays the booth priority."
        .IsValueType = True
        .MinValue = -999
        .MaxValue = 999
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly_
        .TypeRef = "SORT_ORDER"
      End With
      Schema.Add(ii1)

      'Request Date property
      Dim dm2 As New Core.DateValuePropertyInfo
      With dm2
        .Name = "RequestDate"
        .ColumnName = "REQUEST_DATE"
        .Type = GetType(DateTime)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Booth Request Date"
        .Description = "This value property displays the date the booth was requested."
        .IsValueType = True
        ' This is the only property with IsReadOnly.OnUpdate set, which marks the request date as
        ' read-only when updating.
        .IsReadOnly.OnUpdate = True
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly_
        .TypeRef = "datetime"
      End With
      Schema.Add(dm2)

      'Comments property
      Dim si2 As Core.StringValuePropertyInfo = New Core.StringValuePropertyInfo()
      ' Comments are optional and limited to 255 characters.
      With si2
        .Name = "Comments"
        .ColumnName = "COMMENTS"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Comments"
        .Description = "This value property displays any comments."
        .IsValueType = True
        .MaxLength = 255
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly_
        .TypeRef = "COMMENTS_MEDIUM"
      End With
      Schema.Add(si2)


      'length property
      Dim de As New Core.DecimalValuePropertyInfo
      ' Length and Width are decimals from 0 to 999.99.
      With de
        .Name = "Length"
        .ColumnName = "LENGTH"
        .Type = GetType(Decimal)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Length"
        .Description = "This value property displays the length of the booth."
        .IsValueType = True
        .MinValue = 0
        .MaxValue = 999.99D
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly_
        .TypeRef = "numeric"
        .IsAvailableforAdvancedSearch = True
      End With
      Schema.Add(de)

      'width property
      Dim de2 As New Core.DecimalValuePropertyInfo
      With de2
        .Name = "Width"
        .ColumnName = "WIDTH"
        .Type = GetType(Decimal)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Width"
        .Description = "This value property displays the width of the booth."
        .IsValueType = True
        .MinValue = 0
        .MaxValue = 999.99D
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly_
        .TypeRef = "numeric"
        .IsAvailableforAdvancedSearch = True
      End With
      Schema.Add(de2)

      'Codes
      Dim cd As New Core.CodePropertyInfo()
      ' Location is a required code property whose list type is LocationList, filtered through a
      ' parameter tied to ProductId and its PRODUCT_ID column.
      With cd
        .Name = "Location"
        .ColumnName = "LOCATION"
        .IsValueType = True
        .PropertyType = Enumerations.PropertyTypeEnum.Code
        .Type = GetType(Core.LocationList)
        .Caption = "Location"
        .Description = "This code property displays the Location code."
        .IsRequired = True
        .IsAvailableforAdvancedSearch = True
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly_
        .Parameters.Add(New Core.CodeParameter("ProductId", "PRODUCT_ID", True))
      End With
      Schema.Add(cd)

      ' Reusing the cd variable is fine because the Location instance was already added to the
      ' schema; this creates a separate object.
      cd = New Core.CodePropertyInfo()
      With cd
        .Name = "BoothTypeCode"
        .ColumnName = "BOOTH_TYPE_CODE"
        .IsValueType = True
        .PropertyType = Enumerations.PropertyTypeEnum.Code
        .Type = GetType(Core.AppCode)
        .Caption = "Booth Type"
        .Description = "This code property displays the Booth Type code."
        .IsAvailableforAdvancedSearch = True
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly_
        ' The booth type lookup uses fixed Subsystem and Type parameters, "XBT" and "BOOTH_TYPE",
        ' and is optional, unlike Location.
        .Parameters.Add(New Core.CodeParameter("Subsystem", "XBT", False))
        .Parameters.Add(New Core.CodeParameter("Type", "BOOTH_TYPE", False))
      End With
      Schema.Add(cd)


      ' Only here does the finished schema become visible through Schemas, after all properties
      ' have been added.
      Me.Schemas.Add(Schema)
    End Sub
    ''' <summary>
    ''' Resolves descriptors for the concrete item type without creating an instance.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
      Dim objectType As Type = App.GetAPITypeForInterface(GetType(API.ExhibitionInfo.IExhibitionBoothRequest))
      ' FlattenHierarchy lets the search also find a public static PropertyDescriptors method
      ' declared on a base class of the item type.
      Dim method = objectType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
      If method Is Nothing Then
        ' When no such method exists, standard TypeDescriptor reflection over the item type is
        ' used instead.
        Return TypeDescriptor.GetProperties(objectType)
      End If
      ' Invoked with Nothing as the target because the method is static; DirectCast throws if the
      ' result is not a PropertyDescriptorCollection.
      Return DirectCast(method.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
    End Function

  End Class

End Namespace
