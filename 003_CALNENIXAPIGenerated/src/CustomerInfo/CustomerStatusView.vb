' Defines a read-only customer status record and the typed collection that loads it from the
' CUS_STATUS_VW database view. The list builds a schema that maps three properties to view
' columns, with master and sub customer id as the two key positions. Fill with ids sets filter
' values and then runs the base Fill. Items read values by property name through the base Getter,
' so the names in the schema, the item properties and the descriptor array must match. Concrete
' list and item types are looked up at runtime from their interfaces through
' App.GetAPITypeForInterface.
Option Strict On

Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.CustomerInfo

Namespace CustomerInfo

  <Serializable()> _
  <System.ComponentModel.Description("A collection of Customer Status View objects")> _
  <System.ComponentModel.ListBindable(True)> _
  <System.ComponentModel.Bindable(True)> _
  Public Class CustomerStatusViewList
    Inherits BusinessObjectCollection
    Implements ICustomerStatusViewList

#Region " Factory Methods "

    Public Sub New()
      MyBase.New()
    End Sub

    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
    End Sub

    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub

#End Region

#Region " Constructors "

    Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub

#End Region

#Region " Class Initialization "

    Protected Overrides Sub InitializeClass()

      ' Sets the default name only when none was given, so a name passed to the Name/ParentObject
      ' constructor is kept.
      If Me.Name.Length = 0 Then
        Me.Name = "CustomerStatusViewList"
      End If

      Me.CALNENIXNamespace = Enumerations.NamespaceEnum.CustomerInfo

      ' The concrete list and item types come from the interface mapping, so the item type created
      ' may be a registered type other than CustomerStatusView. InitializeSchema reads
      ' _ListInterface to name the schema.
      Me._ListInterface = GetType(ICustomerStatusViewList)
      Me._ListType = Global.App.GetAPITypeForInterface(Me._ListInterface)
      Me._ItemInterface = GetType(ICustomerStatusView)
      Me._ItemType = Global.App.GetAPITypeForInterface(Me._ItemInterface)

    End Sub


#End Region

#Region " Public Methods "

    Public Shadows ReadOnly Property Item(nIndex As Integer) As ICustomerStatusView Implements ICustomerStatusViewList.Item
      Get
        ' Out-of-range indexes return Nothing instead of throwing, so on a three-item list both -1
        ' and 3 give Nothing.
        If nIndex >= 0 And nIndex < Me.Items.Count Then
          Return DirectCast(MyBase.Item(nIndex), ICustomerStatusView)
        Else
          Return Nothing
        End If
      End Get
    End Property


    Public Overridable Overloads Sub Fill(ByVal MasterCustomerId As String, ByVal SubCustomerId As Integer) Implements ICustomerStatusViewList.Fill
      ' Clears earlier criteria so that repeated Fill calls replace the filter instead of adding
      ' to it.
      Me.Filter.Reset()
      Me.Filter.Add("MasterCustomerId", MasterCustomerId)
      ' The filter takes string values, so a SubCustomerId of 5 is passed as "5".
      Me.Filter.Add("SubCustomerId", CStr(SubCustomerId))
      Me.Fill()
    End Sub

    Public Overloads Function Add(ByVal Item As ICustomerStatusView) As Integer Implements ICustomerStatusViewList.Add
      MyBase.Add(Item)
      ' Reports the new item's index as the last position: adding to a two-item list makes Count 3
      ' and returns 2.
      Return Me.Count - 1
    End Function

    Public Overloads Function AddNew() As ICustomerStatusView Implements ICustomerStatusViewList.AddNew
      Return DirectCast(MyBase.AddNew(), ICustomerStatusView)
    End Function


    Public Overloads Function CreateNew() As ICustomerStatusView Implements ICustomerStatusViewList.CreateNew
      Dim oItem As IBusinessObject = BaseCreateNew()
      ' Unlike AddNew, which returns whatever the base gives, this marks the created object as new
      ' explicitly before handing it back.
      oItem.IsNewObjectFlag = True
      Return DirectCast(oItem, ICustomerStatusView)
    End Function

    Public Overloads Sub Remove(ByVal Item As ICustomerStatusView) Implements ICustomerStatusViewList.Remove
      MyBase.Remove(Item)
    End Sub

#End Region

#Region " Schema Methods "

    ''' <summary>
    ''' Contains the schema specific to this business object
    ''' </summary>
    Protected Overrides Sub InitializeSchema()

      Dim oActiveFlag As BooleanValuePropertyInfo
      Dim oMasterCustomerId As StringValuePropertyInfo
      ' The schema is named after the list interface's full name, which ties it to this list type.
      Dim oSchema As ISchema = New Schema()
      oSchema.Name = Me._ListInterface.FullName
      oSchema.ItemCaption = "Customer Status View"
      oSchema.TableName = "CUS_STATUS_VW"
      ' The source is a database view, and every property below is read-only to callers.
      oSchema.DatabaseObjectType = DatabaseObjectTypeEnum.View

      oMasterCustomerId = New StringValuePropertyInfo
      Dim oSubCustomerId As IntegerValuePropertyInfo
      With oMasterCustomerId
        .Name = "MasterCustomerId"
        .ColumnName = "MASTER_CUSTOMER_ID"
        .Type = GetType(System.String)
        .PropertyType = Enumerations.PropertyTypeEnum.Persistent
        .Caption = "Master Customer Id"
        .Description = "This Property Returns the Master Customer ID"
        .IsValueType = True
        .IsRequired = True
        ' MasterCustomerId (position 1) and SubCustomerId (position 2) together form the record's
        ' composite key.
        .KeyPosition = 1
        .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.Low
        ' The maximum length comes from a runtime parameter rather than a fixed number, so it
        ' follows the application's configured customer id length.
        .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
        .Capitalization = Enumerations.CapitalizationRuleEnum.Numeric

        ' Asks for left padding with the character '0' and no prefix.
        .PaddingDirection = Enumerations.StringPaddingDirectionEnum.PadLeft
        .PaddingCharacter = "0"c
        .PaddingPrefix = ""

        .AccessModifier = Enumerations.AccessModifiers.ReadOnlyProperty
        .TypeRef = "CUSTOMER_ID"
      End With
      DirectCast(oSchema, IPropertyInfoList).Add(oMasterCustomerId)

      oSubCustomerId = New IntegerValuePropertyInfo
      With oSubCustomerId
        .Name = "SubCustomerId"
        .ColumnName = "SUB_CUSTOMER_ID"
        .Type = GetType(System.Int32)
        .PropertyType = Enumerations.PropertyTypeEnum.Persistent
        .Caption = "Sub Customer Id"
        .Description = "This Property Returns the Sub Customer ID"
        .IsValueType = True
        .IsRequired = True
        .KeyPosition = 2
        .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.Low
        ' Limits sub customer ids to the range 0 through 999 inclusive.
        .MinValue = 0
        .MaxValue = 999
        .AccessModifier = Enumerations.AccessModifiers.ReadOnlyProperty
        .TypeRef = "SUB_SEQUENCE"
      End With
      DirectCast(oSchema, IPropertyInfoList).Add(oSubCustomerId)

      ' ActiveFlag is neither required nor part of the key, unlike the two id properties.
      oActiveFlag = New BooleanValuePropertyInfo
      With oActiveFlag
        .Name = "ActiveFlag"
        .ColumnName = "ACTIVE_FLAG"
        .Type = GetType(System.Boolean)
        .PropertyType = Enumerations.PropertyTypeEnum.Persistent
        .Caption = "Active"
        .Description = "This Property Determines whether the customer status is active or not based on the APP_CODE option2 Parameter"
        .IsValueType = True
        .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.Low
        .AccessModifier = Enumerations.AccessModifiers.ReadOnlyProperty
        .TypeRef = "YES_NO"
      End With
      DirectCast(oSchema, IPropertyInfoList).Add(oActiveFlag)

      ' Registers the finished schema with the collection; nothing is added to it after this
      ' point.
      Me.Schemas.Add(oSchema)

    End Sub

#End Region

#Region "Metadata"
    Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
      Dim oMethod As System.Reflection.MethodInfo
      ' Asks the concrete item type for its metadata. FlattenHierarchy lets the lookup find a
      ' public static PropertyDescriptors declared on a base class as well.
      Dim oType As System.Type = Global.App.GetAPITypeForInterface(GetType(ICustomerStatusView))
      oMethod = oType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
      ' If no such method exists, falls back to the descriptors that TypeDescriptor reports for
      ' the type.
      If oMethod Is Nothing Then
        Return System.ComponentModel.TypeDescriptor.GetProperties(oType)
      End If
      ' The target is Nothing because the method is static.
      Return DirectCast(oMethod.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
    End Function
#End Region

  End Class


  <System.ComponentModel.Description("Customer Status View")> _
  <Serializable()> _
  Public Class CustomerStatusView
    Inherits BusinessObject
    Implements ICustomerStatusView

#Region " Factory Methods "

    Public Sub New()
      MyBase.New()
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection)
      ' Passes Nothing as the row, so the item is created without a backing data row.
      MyBase.New(Container, Nothing)
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
      MyBase.New(Container, Row)
    End Sub

#End Region

#Region " Constructors "
    Public Sub New(ByVal Schema As ISchema)
      MyBase.New(Schema)
    End Sub

    Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub
#End Region

#Region " Base Type Properties "
    Public Overrides ReadOnly Property ContainerType() As System.Type
      Get
        ' Links the item back to its collection type.
        Return GetType(CustomerStatusViewList)
      End Get
    End Property

#End Region

#Region " Type Specific Properties "
    Public Overridable ReadOnly Property MasterCustomerId() As String Implements ICustomerStatusView.MasterCustomerId
      Get
        ' Each property fetches a stored value by its schema name and converts it with CStr, CInt
        ' or CBool. A renamed schema property must be renamed here as well.
        Return CStr(Me.Getter("MasterCustomerId"))
      End Get
    End Property
    Public Overridable ReadOnly Property SubCustomerId() As Integer Implements ICustomerStatusView.SubCustomerId
      Get
        Return CInt(Me.Getter("SubCustomerId"))
      End Get
    End Property
    Public Overridable ReadOnly Property ActiveFlag() As Boolean Implements ICustomerStatusView.ActiveFlag
      Get
        Return CBool(Me.Getter("ActiveFlag"))
      End Get
    End Property

#End Region

#Region "Metadata"
    Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
      Dim Attributes() As Attribute
      Dim descriptors As System.ComponentModel.PropertyDescriptorCollection
      ' VB arrays are declared by upper bound, so (2) gives three slots, one for each property.
      Dim sPropertyArray(2) As String
      Attributes = New Attribute(0) {}

      sPropertyArray(0) = "MasterCustomerId"
      sPropertyArray(1) = "SubCustomerId"
      sPropertyArray(2) = "ActiveFlag"
      ' Limits the descriptors to properties marked Bindable(True).
      Attributes(0) = New System.ComponentModel.BindableAttribute(True)
      ' Descriptors come from the cached concrete item type, not from CustomerStatusView itself.
      descriptors = Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(ICustomerStatusView)), Attributes)

      ' Orders the descriptors as the key fields followed by ActiveFlag, matching the schema
      ' order.
      Return descriptors.Sort(sPropertyArray)

    End Function
#End Region
  End Class

End Namespace
