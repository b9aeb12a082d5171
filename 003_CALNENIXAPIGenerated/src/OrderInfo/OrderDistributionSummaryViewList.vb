' Defines a list type and an item type for rows of the ORD_ORDER_DISTRIBUTION_SUMMARY_VW database
' view. The list's InitializeClass resolves its list and item types from interfaces, and
' InitializeSchema describes the view's five columns, three of which form a key. Fill loads rows
' by setting one filter value per key column and then calling the inherited parameterless fill.
' Items read their fields through Getter, and the list's PropertyDescriptors reaches the item
' type's shared method by reflection.
Option Explicit On
Option Infer Off

Imports CALNENIX.API.Generated.Base
Imports CALNENIX.API.Core
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.Enumerations
Imports CustomAttributes = CALNENIX.Shared.CustomAttributes

Namespace OrderInfo

		<Global.System.Serializable(),  _ 
  Global.System.ComponentModel.Description("A collection of Order Distribution Summary View objects"),  _ 
  Global.System.ComponentModel.Bindable(True),  _ 
  Global.System.ComponentModel.ListBindable(True)>  _
Public Class OrderDistributionSummaryViewList
  Inherits BusinessObjectCollection
  Implements API.OrderInfo.IOrderDistributionSummaryViewList


#Region " Constructors "

			Public Sub New()
				MyBase.New()
			End Sub
			
			Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
      End Sub
			Public Sub New(ByVal Name As String, ByVal ParentObject As API.Core.IBusinessObject)
				MyBase.New(Name, ParentObject)
			End Sub
			Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
				MyBase.New(info, context)
			End Sub

#End Region

#Region " Initialize Factory "
      ''' <summary>
      ''' Sets a default Name only when the current one is empty and tags the collection with the
      ''' OrderInfo namespace. It also fills _ListInterface, _ListType, _ItemInterface and
      ''' _ItemType. InitializeSchema reads _ListInterface.FullName, so these fields must be set
      ''' before the schema is built.
      ''' </summary>
      Protected Overrides Sub InitializeClass()
        If Name.Length = 0 Then
          Name = "OrderDistributionSummaryViewList"
        End If
        Me.CALNENIXNamespace = [Enumerations].NamespaceEnum.OrderInfo
			
        _ListInterface = GetType(API.OrderInfo.IOrderDistributionSummaryViewList)
        ' The concrete types come from App.GetAPITypeForInterface rather than from the classes in
        ' this file, so the types actually used are whatever that mapping returns for each
        ' interface.
        _ListType = App.GetAPITypeForInterface(_ListInterface)
            
        _ItemInterface = GetType(API.OrderInfo.IOrderDistributionSummaryView)
        _ItemType = App.GetAPITypeForInterface(_ItemInterface)
      End Sub
#End Region


#Region " Structures "

#Region " XML Structures "
        
#End Region


#End Region


      ''' <summary>
      ''' Shadows the base indexer with a typed one. Any index outside 0 to Count-1 returns Nothing
      ''' instead of throwing; for example, with 3 items both -1 and 3 give Nothing.
      ''' </summary>
      <Global.System.ComponentModel.Browsable(false), global.System.ComponentModel.DesignerSerializationVisibility(global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
      Public Shadows ReadOnly Property Item(nIndex as Integer) As API.OrderInfo.IOrderDistributionSummaryView
        Get
          If nIndex >= 0 And nIndex < Me.Items.Count Then
            Return DirectCast(MyBase.Item(nIndex), API.OrderInfo.IOrderDistributionSummaryView)
          Else
            Return Nothing
          End If
        End Get
      End Property

#Region " Query Methods "
    ''' <summary>
    ''' Resetting the filter first keeps criteria from an earlier Fill from carrying over. The three
    ''' keys are the names of the schema's key properties, KeyPosition 1 to 3. The final
    ''' parameterless fill is an inherited overload that loads using this filter.
    ''' </summary>
    Public Overridable  Overloads Sub Fill(ByVal OrderNumber As string, ByVal CompanyNumber As string, ByVal Account As string) Implements API.OrderInfo.IOrderDistributionSummaryViewList.Fill
      filter.reset
      filter.add("OrderNumber",OrderNumber)
      filter.add("CompanyNumber",CompanyNumber)
      filter.add("Account",Account)
      fill
    End Sub


    ''' <summary>
    ''' After the base Add, returns Count - 1 as the new item's index; for example, a list of 4
    ''' grows to 5 and returns 4.
    ''' </summary>
    Overloads Function Add(Byval Item as API.OrderInfo.IOrderDistributionSummaryView) As Integer Implements API.OrderInfo.IOrderDistributionSummaryViewList.Add
			MyBase.Add(Item)
			Return Me.Count - 1
    End Function 

    Overloads Function AddNew() As API.OrderInfo.IOrderDistributionSummaryView Implements API.OrderInfo.IOrderDistributionSummaryViewList.AddNew
       Return MyBase.AddNew()
    End Function

    ''' <summary>
    ''' AddNew only returns what the base AddNew yields, whereas this method builds the object
    ''' through BaseCreateNew and sets IsNewObjectFlag before returning it.
    ''' </summary>
    Shadows Function CreateNew() As API.OrderInfo.IOrderDistributionSummaryView Implements API.OrderInfo.IOrderDistributionSummaryViewList.CreateNew
      Dim obj as API.Core.IBusinessObject
      obj = MyBase.BaseCreateNew
      obj.IsNewObjectFlag = true
      Return obj
    End Function

    Overloads Sub Remove(ByVal Item as API.OrderInfo.IOrderDistributionSummaryView) Implements API.OrderInfo.IOrderDistributionSummaryViewList.Remove
			' The cast matches the base class's IBusinessObject overload of Remove.
			MyBase.Remove(DirectCast(Item, API.Core.IBusinessObject))
		End Sub

#End Region

#Region " Schema Information "

		''' <summary>
		''' Builds the view's schema by mapping each property Name to its database ColumnName
		''' through one property-info object per column, then registers the finished schema in
		''' Schemas. Adding a column needs a block here, a Getter-based item property with the same
		''' name, and the name in the item's PropertyDescriptors array.
		''' </summary>
		Protected Overrides Sub InitializeSchema() 'Overrides BusinessObjectCollection.InitializeSchema
      Dim Schema As ISchema

			Schema = New API.Core.Schema
			' This line needs InitializeClass to have set _ListInterface first; if it were still
			' Nothing, reading FullName would throw NullReferenceException.
			Schema.Name = _ListInterface.FullName
			Schema.ItemCaption = "Order Distribution Summary View"
			Schema.TableName = "ORD_ORDER_DISTRIBUTION_SUMMARY_VW"
			Schema.DatabaseObjectType = CALNENIX.API.Core.DatabaseObjectTypeEnum.View

'---------------------------
Dim p_OrderNumber As API.Core.StringValuePropertyInfo
p_OrderNumber = New API.Core.StringValuePropertyInfo
With p_OrderNumber
  .Name = "OrderNumber"
  .ColumnName = "order_no"
  .Type = GetType(string)
  .PropertyType = [Enumerations].PropertyTypeEnum.DataProperty
  .Caption = "Order Number"
  .Description = "This value property displays the order number."
  .IsValueType = True
  .IsRequired = true
  ' KeyPosition 1 to 3 on OrderNumber, CompanyNumber and Account makes these three the ordered
  ' composite key, matching the three arguments of Fill.
  .KeyPosition = 1
  .MaxLength = 10
  ' OrderNumber is declared for left padding up to 10 characters with ChrW(48), the character '0',
  ' together with PaddingPrefix "1". None of the other string columns sets any padding.
  .PaddingDirection = Global.CALNENIX.Enumerations.StringPaddingDirectionEnum.Left
  .PaddingCharacter = Global.Microsoft.VisualBasic.ChrW(48)
  .PaddingPrefix = "1"
  .AccessModifier = [Enumerations].AccessModifiers.ReadWrite
  .TypeRef = "ORDER_NO"
End With
            Schema.Add(p_OrderNumber)
'---------------------------
Dim p_CompanyNumber As API.Core.StringValuePropertyInfo
p_CompanyNumber = New API.Core.StringValuePropertyInfo
With p_CompanyNumber
  .Name = "CompanyNumber"
  .ColumnName = "company_number"
  .Type = GetType(string)
  .PropertyType = [Enumerations].PropertyTypeEnum.DataProperty
  .Caption = "Company Number"
  .Description = "This value property displays the company number."
  .IsValueType = True
  .IsRequired = true
  .KeyPosition = 2
  .MaxLength = 5
  .AccessModifier = [Enumerations].AccessModifiers.ReadWrite
  .TypeRef = "COMPANY_NUMBER"
End With
            Schema.Add(p_CompanyNumber)
'---------------------------
Dim p_Account As API.Core.StringValuePropertyInfo
p_Account = New API.Core.StringValuePropertyInfo
With p_Account
  .Name = "Account"
  .ColumnName = "account"
  .Type = GetType(string)
  .PropertyType = [Enumerations].PropertyTypeEnum.DataProperty
  .Caption = "Account"
  .Description = "This value property displays the account."
  .IsValueType = True
  .IsRequired = true
  .KeyPosition = 3
  .MaxLength = 32
  .AccessModifier = [Enumerations].AccessModifiers.ReadWrite
  .TypeRef = "ACCOUNT_NO"
End With
            Schema.Add(p_Account)
'---------------------------
Dim p_Description As API.Core.StringValuePropertyInfo
p_Description = New API.Core.StringValuePropertyInfo
With p_Description
  .Name = "Description"
  .ColumnName = "description"
  .Type = GetType(string)
  .PropertyType = [Enumerations].PropertyTypeEnum.DataProperty
  .Caption = "Description"
  .Description = "This value property displays the description."
  .IsValueType = True
  .IsRequired = true
  ' Description is required but has no KeyPosition, so it is not part of the key.
  .MaxLength = 50
  .AccessModifier = [Enumerations].AccessModifiers.ReadWrite
  .TypeRef = "MEDIUM_DESCRIPTION"
End With
            Schema.Add(p_Description)
'---------------------------
Dim p_Amount As API.Core.DecimalValuePropertyInfo
p_Amount = New API.Core.DecimalValuePropertyInfo
With p_Amount
  .Name = "Amount"
  .ColumnName = "amount"
  .Type = GetType(decimal)
  .PropertyType = [Enumerations].PropertyTypeEnum.DataProperty
  .Caption = "Amount"
  .Description = "This value property displays the amount."
  .IsValueType = True
  .IsRequired = true
  ' Amount defaults to 0 and is bounded to plus or minus 9,999,999,999,999.99, which is thirteen
  ' integer digits and two decimals.
  .DefaultValue = 0
  .MinValue = -9999999999999.99D
  .MaxValue = 9999999999999.99D
  .AccessModifier = [Enumerations].AccessModifiers.ReadWrite
  .TypeRef = "AMOUNT"
End With
            Schema.Add(p_Amount)

Schemas.Add(Schema)

    End Sub 


#End Region

#Region " Property Descriptors "
			''' <summary>
			''' Looks up a public static PropertyDescriptors method on the resolved item type,
			''' including an inherited one through FlattenHierarchy, and invokes it with no target
			''' and no arguments. If none exists, TypeDescriptor.GetProperties returns the type's
			''' default set without custom ordering.
			''' </summary>
			Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
			  Dim method As System.Reflection.MethodInfo
			  Dim itemType As System.Type = App.GetAPITypeForInterface(GetType(API.OrderInfo.IOrderDistributionSummaryView))
			  method = itemType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
			  If method Is Nothing Then
			    Return System.ComponentModel.TypeDescriptor.GetProperties(itemType)
			  End If
			  Return DirectCast(method.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
			End Function

#End Region
      
    End Class



   ''' <summary>
   ''' This is the item type for the list above. Its five read-only properties use the same names
   ''' that InitializeSchema declares.
   ''' </summary>
   <Global.System.Serializable(),  _ 
   Global.System.ComponentModel.Description("Order Distribution Summary View")>  _
   Public Class OrderDistributionSummaryView
    Inherits API.Core.BusinessObject
    Implements API.OrderInfo.IOrderDistributionSummaryView

    #Region " Constructors  "

			Public Sub New()
				MyBase.new()
			End Sub
			
			Public Sub New(ByVal Container as API.Core.IBusinessObjectCollection)
				MyBase.new(Container, Nothing)
			End Sub

			Public Sub New(ByVal Container as API.Core.IBusinessObjectCollection, ByVal Row as Data.DataRow)
				MyBase.new(Container, Row)
			End Sub
			
			Public Sub New(ByVal Schema as API.Core.ISchema)
				MyBase.new(Schema)
			End Sub
			Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
				MyBase.New(info, context)
			End Sub

#End Region

#Region " Initialize Factory "

			''' <summary>
			''' Names OrderDistributionSummaryViewList as this item's collection type, pairing the
			''' item with the list whose schema defines its fields.
			''' </summary>
			Public Overrides ReadOnly Property ContainerType() As System.Type
				Get
					Return GetType(OrderDistributionSummaryViewList)
				End Get
			End Property

#End Region

#Region " Object Properties "

    <Global.System.ComponentModel.Browsable(True)> _
    Public Overridable  ReadOnly Property OrderNumber As string Implements API.OrderInfo.IOrderDistributionSummaryView.OrderNumber
      Get
        Return Getter("OrderNumber")
      End Get
    End Property
    <Global.System.ComponentModel.Browsable(True)> _
    Public Overridable  ReadOnly Property CompanyNumber As string Implements API.OrderInfo.IOrderDistributionSummaryView.CompanyNumber
      Get
        Return Getter("CompanyNumber")
      End Get
    End Property
    <Global.System.ComponentModel.Browsable(True)> _
    Public Overridable  ReadOnly Property Account As string Implements API.OrderInfo.IOrderDistributionSummaryView.Account
      Get
        Return Getter("Account")
      End Get
    End Property
    <Global.System.ComponentModel.Browsable(True)> _
    Public Overridable  ReadOnly Property Description As string Implements API.OrderInfo.IOrderDistributionSummaryView.Description
      Get
        Return Getter("Description")
      End Get
    End Property
    <Global.System.ComponentModel.Browsable(True)> _
    Public Overridable  ReadOnly Property Amount As decimal Implements API.OrderInfo.IOrderDistributionSummaryView.Amount
      Get
        Return Getter("Amount")
      End Get
    End Property

#End Region

#Region " Property Descriptors "
			''' <summary>
			''' Returns the mapped item type's Bindable(True) properties sorted in schema column
			''' order. When the mapping resolves to this class, the list's PropertyDescriptors
			''' reaches this method through reflection.
			''' </summary>
			Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
			  Dim props As String() = {"OrderNumber","CompanyNumber","Account","Description","Amount"}
			  Dim atts(0) as System.Attribute
			  atts(0) = New System.ComponentModel.BindableAttribute(True)
			  Dim list As System.ComponentModel.PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType( API.OrderInfo.IOrderDistributionSummaryView)),atts)

				return list.Sort(props)
			End Function		
			
 #End Region

    End Class


End Namespace
