Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.Enumerations
Imports System.Runtime.Serialization
Imports System.ComponentModel

Namespace CustomerInfo
''' <summary>
''' Collection of ICustomerDemographic items whose schema maps them to the CUS_DEMOGRAPHIC table.
''' </summary>
<Serializable()> _
Public Class CustomerDemographics
    Inherits CALNENIX.API.Core.BusinessObjectCollection
    Implements CALNENIX.API.CustomerInfo.ICustomerDemographics

#Region "Constructors"

    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    Public Sub New(ByVal Name As String, ByRef ParentObject As CALNENIX.API.Core.IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub

    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub

#End Region

    Protected Overrides Sub InitializeClass()
        ' A name that is already set is kept. Only an empty name gets this default.
        If Me.Name.Length = 0 Then
            Me.Name = "CustomerDemographics"
        End If
        Me.CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.CustomerInfo
        Me._ListInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerDemographics)
        ' The concrete list and item types are looked up from the interfaces, not named here, so
        ' the types built at runtime follow that lookup.
        Me._ListType = App.GetAPITypeForInterface(Me._ListInterface)
        Me._ItemInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerDemographic)
        Me._ItemType = App.GetAPITypeForInterface(Me._ItemInterface)
    End Sub

#Region "Properties"



#End Region

#Region "Methods"

    Default Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.CustomerInfo.ICustomerDemographic
        Get
            ' An index outside 0 to Count - 1 returns Nothing rather than throwing, so callers
            ' must check the result. And evaluates both sides, which is harmless for any Integer.
            If (nIndex >= 0 And nIndex < Items.Count) Then
                Return CType(Items(nIndex), CALNENIX.API.CustomerInfo.ICustomerDemographic)
            End If
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Reset must come first. Without it, criteria from an earlier Fill would stay and narrow this
    ''' one.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal CustomerId As String, ByVal SubCustomerId As String)
        Me.Filter.Reset()
        Me.Filter.Add("CustomerId", CustomerId)
        Me.Filter.Add("SubCustomerId", SubCustomerId)
        MyBase.Fill()
    End Sub

    Public Shadows Function Add(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerDemographic) As Integer Implements CALNENIX.API.CustomerInfo.ICustomerDemographics.Add

        MyBase.Add(Item)
        ' Count - 1 is the last position. It is the new item's index only while the base Add
        ' appends at the end.
        Return Count - 1

    End Function

    Public Shadows Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerDemographic Implements CALNENIX.API.CustomerInfo.ICustomerDemographics.AddNew

        Return CType(MyBase.AddNew(), CALNENIX.API.CustomerInfo.ICustomerDemographic)

    End Function

    Public Shadows Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerDemographic Implements CALNENIX.API.CustomerInfo.ICustomerDemographics.CreateNew

        Dim BO As CALNENIX.API.Core.IBusinessObject = MyBase.BaseCreateNew()
        ' Every object returned here carries IsNewObjectFlag = True.
        BO.IsNewObjectFlag = True

        Return CType(BO, CALNENIX.API.CustomerInfo.ICustomerDemographic)

    End Function

    Public Overloads Sub Remove(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerDemographic)
        MyBase.Remove(Item)
    End Sub

    ''' <summary>
    ''' Builds the single schema for this list. The property names here match the keys the item
    ''' class passes to getter and setter, so a rename must be made in both places.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()

        Dim objSchema As CALNENIX.API.Core.ISchema
        Dim objPropInfoMasterCustId As CALNENIX.API.Core.StringValuePropertyInfo
        Dim objPropInfoSubCustId As CALNENIX.API.Core.IntegerValuePropertyInfo
        Dim objPropInfoDemographicDesc As CALNENIX.API.Core.StringValuePropertyInfo
        Dim objPropInfoAddedBy As CALNENIX.API.Core.StringValuePropertyInfo
        Dim objPropInfoAddedOn As CALNENIX.API.Core.DateValuePropertyInfo
        Dim objPropInfoChangedBy As CALNENIX.API.Core.StringValuePropertyInfo
        Dim objPropInfoChangedOn As CALNENIX.API.Core.DateValuePropertyInfo
        Dim objPropInfoConcurrencyId As CALNENIX.API.Core.LongValuePropertyInfo

        objSchema = New CALNENIX.API.Core.Schema
        ' The schema is named by the list interface's full name, not by the class name.
        objSchema.Name = Me._ListInterface.FullName
        objSchema.ItemCaption = "Customer Demographic"
        objSchema.TableName = "CUS_DEMOGRAPHIC"
        objSchema.DatabaseObjectType = CALNENIX.API.Core.DatabaseObjectTypeEnum.Table

        objPropInfoMasterCustId = New CALNENIX.API.Core.StringValuePropertyInfo
        With objPropInfoMasterCustId
            .Name = "MasterCustomerId"
            .ColumnName = "MASTER_CUSTOMER_ID"
            .Type = GetType(String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Customer ID"
            .Description = "This value property displays the customer ID."
            .IsValueType = True
            .IsRequired = True
            ' MasterCustomerId and SubCustomerId, at key positions 1 and 2, form the record key in
            ' that order.
            .KeyPosition = 1
            ' The length comes from runtime parameters, so it can differ between installations.
            .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
            .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
            ' Padding goes at the start with '0' and no prefix. Values are also forced to
            ' uppercase.
            .PaddingDirection = StringPaddingDirectionEnum.PaddingStart
            .PaddingCharacter = "0"c
            .PaddingPrefix = ""
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "CUSTOMER_ID"
        End With
        objSchema.Add(objPropInfoMasterCustId)

        objPropInfoSubCustId = New CALNENIX.API.Core.IntegerValuePropertyInfo
        With objPropInfoSubCustId
            .Name = "SubCustomerId"
            .ColumnName = "SUB_CUSTOMER_ID"
            .Type = GetType(Int32)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Sub ID"
            .Description = "This value property displays the sub customer ID."
            .IsValueType = True
            .IsRequired = True
            .KeyPosition = 2
            ' 0 to 999 fits in three digits.
            .MinValue = 0
            .MaxValue = 999
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "SUB_SEQUENCE"
        End With
        objSchema.Add(objPropInfoSubCustId)

        objPropInfoDemographicDesc = New CALNENIX.API.Core.StringValuePropertyInfo
        With objPropInfoDemographicDesc
            .Name = "DemographicDesc"
            .ColumnName = "DEMOGRAPHIC_DESC"
            .Type = GetType(String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Demographic Desc"
            .Description = "This value property displays the demographic description."
            .IsValueType = True
            .MaxLength = 2000
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "COMMENTS_LONG"
        End With
        objSchema.Add(objPropInfoDemographicDesc)

        objPropInfoAddedBy = New CALNENIX.API.Core.StringValuePropertyInfo
        With objPropInfoAddedBy
            .Name = "AddedBy"
            .ColumnName = "ADDOPER"
            .Type = GetType(String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Added by"
            .Description = "This value property displays the name of the person who created the record."
            .IsValueType = True
            ' AddedBy is required. ChangedBy, AddedOn and ChangedOn are not marked required.
            .IsRequired = True
            .MaxLength = 20
            .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "USER_ID"
        End With
        objSchema.Add(objPropInfoAddedBy)

        objPropInfoAddedOn = New CALNENIX.API.Core.DateValuePropertyInfo
        With objPropInfoAddedOn
            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(Date)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Added on"
            .Description = "This value property displays the date the record was added."
            .IsValueType = True
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "datetime"
        End With
        objSchema.Add(objPropInfoAddedOn)

        objPropInfoChangedBy = New CALNENIX.API.Core.StringValuePropertyInfo
        With objPropInfoChangedBy
            .Name = "ChangedBy"
            .ColumnName = "MODOPER"
            .Type = GetType(String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Modified by"
            .Description = "This value property displays the name of the person who last modified the record."
            .IsValueType = True
            .MaxLength = 20
            .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "USER_ID"
        End With
        objSchema.Add(objPropInfoChangedBy)

        objPropInfoChangedOn = New CALNENIX.API.Core.DateValuePropertyInfo
        With objPropInfoChangedOn
            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            .Type = GetType(Date)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Modified on"
            .Description = "This value property displays the date the record was last modified."
            .IsValueType = True
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "datetime"
        End With
        objSchema.Add(objPropInfoChangedOn)

        objPropInfoConcurrencyId = New CALNENIX.API.Core.LongValuePropertyInfo
        With objPropInfoConcurrencyId
            .Name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"
            .Type = GetType(Long)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Concurrency ID"
            .Description = "This value property displays the concurrency ID."
            .IsValueType = True
            .DefaultValue = 0
            .MinValue = 0
            ' 999,999,999,999 is above the Int32 limit of 2,147,483,647, so this must stay a Long.
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "CONCURRENCY_ID"
        End With
        objSchema.Add(objPropInfoConcurrencyId)

        ' The schema is registered only after all of its properties have been added.
        Me.Schemas.Add(objSchema)
    End Sub

#End Region


End Class
End Namespace
