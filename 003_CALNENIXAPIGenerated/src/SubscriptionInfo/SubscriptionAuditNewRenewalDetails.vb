' Holds a list of subscription audit new-renewal detail items and describes how they map to the
' SUB_AUDIT_NEW_RENEW_DETAIL table. InitializeClass records the list and item interfaces and
' resolves their concrete types through App.GetAPITypeForInterface. InitializeSchema then builds
' one Schema named after the list interface, with one property entry per column, and adds it to
' Schemas. Typed wrappers over the base collection give interface-typed Item, Add, AddNew,
' CreateNew and Remove, and Fill(id) narrows loading to one detail id through the shared Filter.
' PropertyDescriptors defers to the mapped item type's own PropertyDescriptors method when that
' type has one.
Namespace SubscriptionInfo

''' <summary>
''' ListBindable and Bindable are the System.ComponentModel attributes that mark this collection for
''' data binding.
''' </summary>
<Serializable(), _
 System.ComponentModel.ListBindable(True), _
 System.ComponentModel.Bindable(True), _
 System.ComponentModel.Description("A collection of Subscription Audit New Renewal Detail objects")> _
Public Class SubscriptionAuditNewRenewalDetails
    Inherits API.Core.BusinessObjectCollection
    Implements API.SubscriptionInfo.ISubscriptionAuditNewRenewalDetails
#Region "Contructors"
    Public Sub New()
        MyBase.New()
    End Sub
    
    ''' <summary>
    ''' Passes the organization and organization unit ids straight to the base collection
    ''' constructor.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub
    
    Public Sub New(ByVal Name As String, ByVal ParentObject As API.Core.IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub
    
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub
#End Region ' New
#Region "Initialization Methods"
    ''' <summary>
    ''' Sets the collection's identity: the list and item interfaces, and the concrete types
    ''' App.GetAPITypeForInterface maps them to. InitializeSchema reads _ListInterface.FullName, so
    ''' these fields need to be set before the schema is built.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
        ' Only an empty Name gets the default, so a name that is already set is kept.
        If Name.Length = 0 Then Name = "SubscriptionAuditNewRenewalDetails"
        CALNENIXNamespace = Enumerations.NamespaceEnum.SubscriptionInfo
        _ListInterface = GetType(API.SubscriptionInfo.ISubscriptionAuditNewRenewalDetails)
        ' The concrete list and item types come from the App mapping rather than being fixed to
        ' these classes.
        _ListType = App.GetAPITypeForInterface(_ListInterface)
        _ItemInterface = GetType(API.SubscriptionInfo.ISubscriptionAuditNewRenewalDetail)
        _ItemType = App.GetAPITypeForInterface(_ItemInterface)
    End Sub
#End Region ' Initialization Methods

#Region "Properties"
    
    ''' <summary>
    ''' Shadows the base indexer so it returns the item interface type, and returns Nothing instead
    ''' of failing when the index falls outside 0 to Items.Count - 1. For example, with three items,
    ''' indexes 0 to 2 return items, while -1 and 3 return Nothing.
    ''' </summary>
    Public Shadows Default ReadOnly Property Item(ByVal nIndex As Integer) As API.SubscriptionInfo.ISubscriptionAuditNewRenewalDetail Implements API.SubscriptionInfo.ISubscriptionAuditNewRenewalDetails.Item
        Get
            If nIndex >= 0 And nIndex < Items.Count Then Return MyBase.Item(nIndex)
            Return Nothing
        End Get
    End Property

#End Region ' Properties
#Region " Methods "
    
    ''' <summary>
    ''' Clears every earlier filter condition, adds one condition on SubAuditNewRenewalDetailId with
    ''' the id as text, then runs the parameterless Fill. For id 42, the filter holds the single
    ''' entry SubAuditNewRenewalDetailId with the value "42".
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal SubAuditNewRenewalDetailId As Long) Implements API.SubscriptionInfo.ISubscriptionAuditNewRenewalDetails.Fill
        ' Reset comes first so that criteria left from an earlier load are not combined with the
        ' new id.
        Filter.Reset()
        Filter.Add("SubAuditNewRenewalDetailId", CStr(SubAuditNewRenewalDetailId))
        Fill()
    End Sub
    
    ''' <summary>
    ''' After the base Add, reports Count - 1 as the new item's index, which is the last slot;
    ''' adding to a list of two items returns 2.
    ''' </summary>
    Public Overloads Function Add(ByVal Item As API.SubscriptionInfo.ISubscriptionAuditNewRenewalDetail) As Integer Implements API.SubscriptionInfo.ISubscriptionAuditNewRenewalDetails.Add
        MyBase.Add(Item)
        Return Count - 1
    End Function
    
    Public Overloads Function AddNew() As API.SubscriptionInfo.ISubscriptionAuditNewRenewalDetail Implements API.SubscriptionInfo.ISubscriptionAuditNewRenewalDetails.AddNew
        Return MyBase.AddNew
    End Function
    
    ''' <summary>
    ''' Gets a new item from BaseCreateNew and sets IsNewObjectFlag before returning it, whereas
    ''' AddNew above goes straight to the base and sets no flag here.
    ''' </summary>
    Public Function CreateNew() As API.SubscriptionInfo.ISubscriptionAuditNewRenewalDetail Implements API.SubscriptionInfo.ISubscriptionAuditNewRenewalDetails.CreateNew
        Dim item As API.Core.IBusinessObject
        item = MyBase.BaseCreateNew
        item.IsNewObjectFlag = True
        Return item
    End Function
    
    Public Overloads Sub Remove(ByVal Item As API.SubscriptionInfo.ISubscriptionAuditNewRenewalDetail) Implements API.SubscriptionInfo.ISubscriptionAuditNewRenewalDetails.Remove
        MyBase.Remove(Item)
    End Sub
    
    ''' <summary>
    ''' Builds the schema for SUB_AUDIT_NEW_RENEW_DETAIL one column at a time. Each entry links a
    ''' property Name to its ColumnName, with its type, caption, requiredness and limits. The schema
    ''' is registered in Schemas at the end.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
        Dim tmpString As API.Core.StringValuePropertyInfo
        Dim tmpDate As API.Core.DateValuePropertyInfo
        Dim tmpLong As API.Core.LongValuePropertyInfo
        Dim newSchema As API.Core.ISchema = New API.Core.Schema
        ' The schema is named by the list interface's full name, which InitializeClass sets.
        newSchema.Name = _ListInterface.FullName
        newSchema.ItemCaption = "Subscription Audit New Renewal Detail"
        newSchema.TableName = "SUB_AUDIT_NEW_RENEW_DETAIL"
        newSchema.DatabaseObjectType = API.Core.DatabaseObjectTypeEnum.Table
        ' A fresh property-info object is created for each column, so reusing tmpLong, tmpDate and
        ' tmpString never changes an entry that has already been added.
        tmpLong = New API.Core.LongValuePropertyInfo
        With tmpLong
            .Name = "SubAuditNewRenewalDetailId"
            .ColumnName = "SUB_AUDIT_NEW_RENEW_DETAIL_ID"
            .Type = GetType(Long)
            .PropertyType = Enumerations.PropertyTypeEnum.Data
            .Caption = "Audit New Renewal Detail ID"
            .Description = "This value property displays the audit new renewal detail ID."
            .IsValueType = True
            .IsRequired = True
            ' KeyPosition 1 makes this the first key column; no other entry here sets a key
            ' position.
            .KeyPosition = 1
            ' Bounds are plus or minus 999999999999, twelve digits on each side.
            .MinValue = -999999999999
            .MaxValue = 999999999999
            .AccessModifier = Enumerations.AccessModifiers.ReadWrite
            .TypeRef = "NUMERIC_ID"
        End With
        With newSchema
            .Add(tmpLong)
        End With
        ' The parent renewal id has the same range but sets neither IsRequired nor KeyPosition.
        tmpLong = New API.Core.LongValuePropertyInfo
        With tmpLong
            .Name = "SubAuditNewRenewalId"
            .ColumnName = "SUB_AUDIT_NEW_RENEW_ID"
            .Type = GetType(Long)
            .PropertyType = Enumerations.PropertyTypeEnum.Data
            .Caption = "Audit New Renewal ID"
            .Description = "This value property displays the audit new renewal ID."
            .IsValueType = True
            .MinValue = -999999999999
            .MaxValue = 999999999999
            .AccessModifier = Enumerations.AccessModifiers.ReadWrite
            .TypeRef = "NUMERIC_ID"
        End With
        With newSchema
            .Add(tmpLong)
        End With
        tmpDate = New API.Core.DateValuePropertyInfo
        With tmpDate
            .Name = "StatementDate"
            .ColumnName = "STATEMENT_DATE"
            .Type = GetType(Date)
            .PropertyType = Enumerations.PropertyTypeEnum.Data
            .Caption = "Statement Date"
            .Description = "This value property displays the statement date."
            .IsValueType = True
            .IsRequired = True
            .AccessModifier = Enumerations.AccessModifiers.ReadWrite
            .TypeRef = "datetime"
        End With
        With newSchema
            .Add(tmpDate)
        End With
        tmpString = New API.Core.StringValuePropertyInfo
        With tmpString
            .Name = "Paragraph"
            .ColumnName = "PARAGRAPH"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Data
            .Caption = "Paragraph"
            .Description = "This value property displays the paragraph."
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 5
            .AccessModifier = Enumerations.AccessModifiers.ReadWrite
            .TypeRef = "PARAGRAPH"
        End With
        With newSchema
            .Add(tmpString)
        End With
        tmpString = New API.Core.StringValuePropertyInfo
        With tmpString
            .Name = "Detail1"
            .ColumnName = "DETAIL1"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Data
            .Caption = "Detail"
            .Description = "This value property displays the detail."
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 50
            .AccessModifier = Enumerations.AccessModifiers.ReadWrite
            .TypeRef = "MEDIUM_DESCRIPTION"
        End With
        With newSchema
            .Add(tmpString)
        End With
        ' AddedBy and AddedOn are required, while ChangedBy and ChangedOn below leave IsRequired
        ' unset.
        tmpString = New API.Core.StringValuePropertyInfo
        With tmpString
            .Name = "AddedBy"
            .ColumnName = "ADDOPER"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Data
            .Caption = "Added by"
            .Description = "This value property displays the name of the person who added the record."
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 20
            ' The upper-case rule applies to both user-id columns, ADDOPER here and MODOPER below.
            .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
            .AccessModifier = Enumerations.AccessModifiers.ReadWrite
            .TypeRef = "USER_ID"
        End With
        With newSchema
            .Add(tmpString)
        End With
        tmpDate = New API.Core.DateValuePropertyInfo
        With tmpDate
            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(Date)
            .PropertyType = Enumerations.PropertyTypeEnum.Data
            .Caption = "Added on"
            .Description = "This value property displays the date the record was added."
            .IsValueType = True
            .IsRequired = True
            .AccessModifier = Enumerations.AccessModifiers.ReadWrite
            .TypeRef = "datetime"
        End With
        With newSchema
            .Add(tmpDate)
        End With
        tmpString = New API.Core.StringValuePropertyInfo
        With tmpString
            .Name = "ChangedBy"
            .ColumnName = "MODOPER"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Data
            .Caption = "Modified by"
            .Description = "This value property displays the name of the person who last modified the record."
            .IsValueType = True
            .MaxLength = 20
            .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
            .AccessModifier = Enumerations.AccessModifiers.ReadWrite
            .TypeRef = "USER_ID"
        End With
        With newSchema
            .Add(tmpString)
        End With
        tmpDate = New API.Core.DateValuePropertyInfo
        With tmpDate
            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            .Type = GetType(Date)
            .PropertyType = Enumerations.PropertyTypeEnum.Data
            .Caption = "Modified on"
            .Description = "This value property displays the date the record was last modified."
            .IsValueType = True
            .AccessModifier = Enumerations.AccessModifiers.ReadWrite
            .TypeRef = "datetime"
        End With
        With newSchema
            .Add(tmpDate)
        End With
        tmpLong = New API.Core.LongValuePropertyInfo
        With tmpLong
            .Name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"
            .Type = GetType(Long)
            .PropertyType = Enumerations.PropertyTypeEnum.Data
            .Caption = "Concurrency ID"
            .Description = "This value property displays the concurrency ID."
            .IsValueType = True
            .IsRequired = True
            ' ConcurrencyId is the only entry here that is given a default value, 0.
            .DefaultValue = 0
            .MinValue = -999999999999
            .MaxValue = 999999999999
            .AccessModifier = Enumerations.AccessModifiers.ReadWrite
            .TypeRef = "CONCURRENCY_ID"
        End With
        With newSchema
            .Add(tmpLong)
        End With
        ' Adding to Schemas last means the schema is registered only once every column is in it.
        With Schemas
            Call .Add(newSchema)
        End With
    End Sub
    
    ''' <summary>
    ''' Looks up a public shared PropertyDescriptors method on the mapped item type, using
    ''' FlattenHierarchy so that one declared on a base class is found too, and invokes it. If none
    ''' exists, it falls back to TypeDescriptor.GetProperties. When the item type maps to
    ''' SubscriptionAuditNewRenewalDetail, the result is that class's Bindable-filtered list in its
    ''' df order.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        Dim pi As System.Reflection.MethodInfo
        Dim bizType As Type = App.GetAPITypeForInterface(GetType(API.SubscriptionInfo.ISubscriptionAuditNewRenewalDetail))
        pi = bizType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
        If pi Is Nothing Then
            ' The fallback returns the properties TypeDescriptor reports for the type, without the
            ' Bindable filter or the fixed order.
            Return System.ComponentModel.TypeDescriptor.GetProperties(bizType)
        Else
            ' The method is shared, so Invoke gets Nothing as its target and Nothing as its
            ' argument list, and the result is cast directly to PropertyDescriptorCollection.
            Return DirectCast(pi.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
        End If
    End Function
#End Region ' Methods
End Class
End Namespace
