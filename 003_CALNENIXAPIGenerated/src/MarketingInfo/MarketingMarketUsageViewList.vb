' Defines the typed collection of marketing market usage view rows, built on
' BusinessObjectCollection. InitializeClass names the list and resolves the list and item
' interfaces to concrete API types through App. InitializeSchema then reads _ListInterface from
' that step, describes the read-only MKT_MARKET_USAGE_VW view column by column, and registers the
' schema. Item, Add, AddNew, CreateNew and Remove cast between IMarketingMarketUsageView and
' IBusinessObject, so callers work with the interface while storage stays in the base. The shared
' PropertyDescriptors hands descriptor requests to the item type.
Imports System
Imports System.ComponentModel
Imports System.Reflection
Imports CALNENIX
Imports CALNENIX.API.Core.TypeCacheExtensions
Imports CALNENIX.API
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.TypeCacheDelegates
Imports CALNENIX.API.MarketingInfo
Imports CALNENIX.Enumerations

Namespace MarketingInfo

    ''' <summary>
    ''' ListBindable and Bindable mark the collection as a data source that binding tools may use,
    ''' and Serializable allows it to be serialized.
    ''' </summary>
    <Serializable(), _
    Global.System.ComponentModel.ListBindable(True), _
    Global.System.ComponentModel.Bindable(True), _
    Description("A collection of Marketing Market Usage View objects")> _
    Public Class MarketingMarketUsageViewList
    
        Inherits CALNENIX.API.Core.BusinessObjectCollection
        Implements CALNENIX.API.MarketingInfo.IMarketingMarketUsageViewList

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            ' Scopes the list to an organization and an organization unit by passing both ids to
            ' the base.
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
            ' Creates the list under a given name as a child of a parent business object.
            MyBase.New(Name, ParentObject)
        End Sub

        Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
            ' Deserialization constructor that forwards the SerializationInfo and StreamingContext
            ' unchanged to the base.
            MyBase.New(info, context)
        End Sub

        Protected Overrides Sub InitializeClass()
            ' Applies the default name only when the current name is empty, so a name that is
            ' already set is kept.
            If Me.Name.Length = 0 Then
                Me.Name = "MarketingMarketUsageViewList"
            End If
            Me.CALNENIXNamespace = NamespaceEnum.MarketingInfo
            ' The interfaces are stored before their concrete types are resolved, because each
            ' resolution needs its interface and InitializeSchema later reads
            ' _ListInterface.FullName.
            _ListInterface = GetType(CALNENIX.API.MarketingInfo.IMarketingMarketUsageViewList)
            _ListType = App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(CALNENIX.API.MarketingInfo.IMarketingMarketUsageView)
            _ItemType = App.GetAPITypeForInterface(_ItemInterface)
        End Sub

        Default Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.MarketingInfo.IMarketingMarketUsageView Implements CALNENIX.API.MarketingInfo.IMarketingMarketUsageViewList.Item
            Get
                ' Out-of-range indexes return Nothing instead of throwing. With three items, index
                ' 3 or -1 yields Nothing, while 0 to 2 return the stored item. And evaluates both
                ' comparisons, which has no side effect here.
                If nIndex >= 0 And nIndex < Me.Items.Count Then
                    Return DirectCast(MyBase.Item(nIndex), CALNENIX.API.MarketingInfo.IMarketingMarketUsageView)
                Else
                    Return Nothing
                End If
            End Get
        End Property

        Public Overloads Function Add(ByVal Item As CALNENIX.API.MarketingInfo.IMarketingMarketUsageView) As Integer Implements CALNENIX.API.MarketingInfo.IMarketingMarketUsageViewList.Add
            MyBase.Add(DirectCast(Item, CALNENIX.API.Core.IBusinessObject))
            ' Returns Count - 1 after the base add, so adding to a list of 4 items returns 4, the
            ' index of the new last item.
            Return (Count - 1)
        End Function

        Public Overloads Function AddNew() As CALNENIX.API.MarketingInfo.IMarketingMarketUsageView Implements CALNENIX.API.MarketingInfo.IMarketingMarketUsageViewList.AddNew
            ' Casting Me to BindingList(Of IBusinessObject) reaches that class's AddNew instead of
            ' this Overloads member. That AddNew creates an item and appends it to the list, and
            ' the result is then cast to the item interface.
            Return CType(CType(Me, System.ComponentModel.BindingList(Of CALNENIX.API.Core.IBusinessObject)).AddNew(), CALNENIX.API.MarketingInfo.IMarketingMarketUsageView)
        End Function

        Public Overloads Function CreateNew() As CALNENIX.API.MarketingInfo.IMarketingMarketUsageView Implements CALNENIX.API.MarketingInfo.IMarketingMarketUsageViewList.CreateNew
            ' BaseCreateNew supplies the item, which is flagged as a new object before it is
            ' returned, unlike AddNew, which uses the binding list's own creation path.
            Dim item As CALNENIX.API.Core.IBusinessObject = Me.BaseCreateNew
            item.IsNewObjectFlag = True
            Return DirectCast(item, CALNENIX.API.MarketingInfo.IMarketingMarketUsageView)
        End Function

        Public Overloads Sub Remove(ByVal Item As CALNENIX.API.MarketingInfo.IMarketingMarketUsageView) Implements CALNENIX.API.MarketingInfo.IMarketingMarketUsageViewList.Remove
            ' The item is cast to IBusinessObject to match the base Remove signature.
            MyBase.Remove(DirectCast(Item, CALNENIX.API.Core.IBusinessObject))
        End Sub


        Protected Overrides Sub InitializeSchema()
            ' A fresh Schema is built on each call and filled with one property info per view
            ' column.
            Dim schema As CALNENIX.API.Core.ISchema = New CALNENIX.API.Core.Schema() 'provide schema information for this class
            ' Depends on InitializeClass having set _ListInterface; if it is still Nothing,
            ' FullName raises NullReferenceException.
            schema.Name = _ListInterface.FullName
            schema.ItemCaption = "Marketing Market Usage View"
            schema.TableName = "MKT_MARKET_USAGE_VW"
            ' Declared as a database view, and every property below is ReadOnly, so the schema
            ' describes data that this list only reads.
            schema.DatabaseObjectType = DatabaseObjectTypeEnum.View
            ' The process date is required and typed as DateTime, with no bounds or default given.
            Dim pi As CALNENIX.API.Core.DateValuePropertyInfo = new CALNENIX.API.Core.DateValuePropertyInfo With {
                .Name = "ProcessDate", 
                .ColumnName = "process_date", 
                .Type = GetType(System.DateTime), 
                .PropertyType = PropertyTypeEnum.ValueProperty, 
                .Caption = "Process Date", 
                .Description = "This value property displays the process date.", 
                .IsValueType = True, 
                .IsRequired = True, 
                .AccessModifier = AccessModifiers.ReadOnly, 
                .TypeRef = "datetime" 
            }
            schema.Add(pi)
            
            ' The six counters share one shape: Int64, required, default 0, bounds of plus or
            ' minus 9999999999. Those literals exceed the Int32 range, so VB types them as Long,
            ' which matches the Int64 property type.
            Dim pi1 As CALNENIX.API.Core.LongValuePropertyInfo = new CALNENIX.API.Core.LongValuePropertyInfo With {
                .Name = "EmailProcessed", 
                .ColumnName = "email_processed", 
                .Type = GetType(System.Int64), 
                .PropertyType = PropertyTypeEnum.ValueProperty, 
                .Caption = "Email Processed", 
                .Description = "This value property displays the email that has been processed.", 
                .IsValueType = True, 
                .IsRequired = True, 
                .DefaultValue = 0, 
                .MinValue = -9999999999, 
                .MaxValue = 9999999999, 
                .AccessModifier = AccessModifiers.ReadOnly, 
                .TypeRef = "COUNT_LARGE" 
            }
            schema.Add(pi1)
            
            ' Each numbered pi variable is used only in the schema.Add that follows it, so the
            ' numbering does not follow the column order.
            Dim pi12 As CALNENIX.API.Core.LongValuePropertyInfo = new CALNENIX.API.Core.LongValuePropertyInfo With {
                .Name = "FaxProcessed", 
                .ColumnName = "fax_processed", 
                .Type = GetType(System.Int64), 
                .PropertyType = PropertyTypeEnum.ValueProperty, 
                .Caption = "Fax Processed", 
                .Description = "This value property displays the fax  that has been processed.", 
                .IsValueType = True, 
                .IsRequired = True, 
                .DefaultValue = 0, 
                .MinValue = -9999999999, 
                .MaxValue = 9999999999, 
                .AccessModifier = AccessModifiers.ReadOnly, 
                .TypeRef = "COUNT_LARGE" 
            }
            schema.Add(pi12)
            
            Dim pi3 As CALNENIX.API.Core.LongValuePropertyInfo = new CALNENIX.API.Core.LongValuePropertyInfo With {
                .Name = "PhoneProcessed", 
                .ColumnName = "phone_processed", 
                .Type = GetType(System.Int64), 
                .PropertyType = PropertyTypeEnum.ValueProperty, 
                .Caption = "Phone Processed", 
                .Description = "This value property displays the phone conversation that has been processed.", 
                .IsValueType = True, 
                .IsRequired = True, 
                .DefaultValue = 0, 
                .MinValue = -9999999999, 
                .MaxValue = 9999999999, 
                .AccessModifier = AccessModifiers.ReadOnly, 
                .TypeRef = "COUNT_LARGE" 
            }
            schema.Add(pi3)
            
            Dim pi13 As CALNENIX.API.Core.LongValuePropertyInfo = new CALNENIX.API.Core.LongValuePropertyInfo With {
                .Name = "MergeProcessed", 
                .ColumnName = "merge_processed", 
                .Type = GetType(System.Int64), 
                .PropertyType = PropertyTypeEnum.ValueProperty, 
                .Caption = "Merge Processed", 
                .Description = "This value property displays the merge record that has been processed.", 
                .IsValueType = True, 
                .IsRequired = True, 
                .DefaultValue = 0, 
                .MinValue = -9999999999, 
                .MaxValue = 9999999999, 
                .AccessModifier = AccessModifiers.ReadOnly, 
                .TypeRef = "COUNT_LARGE" 
            }
            schema.Add(pi13)
            
            Dim pi14 As CALNENIX.API.Core.LongValuePropertyInfo = new CALNENIX.API.Core.LongValuePropertyInfo With {
                .Name = "LabelProcessed", 
                .ColumnName = "label_processed", 
                .Type = GetType(System.Int64), 
                .PropertyType = PropertyTypeEnum.ValueProperty, 
                .Caption = "Label Processed", 
                .Description = "This value property displays the label record that has been processed.", 
                .IsValueType = True, 
                .IsRequired = True, 
                .DefaultValue = 0, 
                .MinValue = -9999999999, 
                .MaxValue = 9999999999, 
                .AccessModifier = AccessModifiers.ReadOnly, 
                .TypeRef = "COUNT_LARGE" 
            }
            schema.Add(pi14)
            
            Dim pi15 As CALNENIX.API.Core.LongValuePropertyInfo = new CALNENIX.API.Core.LongValuePropertyInfo With {
                .Name = "RecordsProcessed", 
                .ColumnName = "records_processed", 
                .Type = GetType(System.Int64), 
                .PropertyType = PropertyTypeEnum.ValueProperty, 
                .Caption = "Records Processed", 
                .Description = "This value property dispays the records that have been processed.", 
                .IsValueType = True, 
                .IsRequired = True, 
                .DefaultValue = 0, 
                .MinValue = -9999999999, 
                .MaxValue = 9999999999, 
                .AccessModifier = AccessModifiers.ReadOnly, 
                .TypeRef = "COUNT_LARGE" 
            }
            schema.Add(pi15)
            
            ' List cost allows magnitudes up to 9999999999999.99, 13 whole digits and 2 decimals.
            ' Unlike the counters, it is neither required nor given a default.
            Dim pi2 As CALNENIX.API.Core.DecimalValuePropertyInfo = new CALNENIX.API.Core.DecimalValuePropertyInfo With {
                .Name = "ListCost", 
                .ColumnName = "list_cost", 
                .Type = GetType(System.Decimal), 
                .PropertyType = PropertyTypeEnum.ValueProperty, 
                .Caption = "List Cost", 
                .Description = "This value property displays the list cost.", 
                .IsValueType = True, 
                .MinValue = -9999999999999.99D, 
                .MaxValue = 9999999999999.99D, 
                .AccessModifier = AccessModifiers.ReadOnly, 
                .TypeRef = "AMOUNT" 
            }
            schema.Add(pi2)
            
            ' The market and list string columns set no MaxLength or Capitalization, unlike the
            ' two organization ids below.
            Dim pi5 As CALNENIX.API.Core.StringValuePropertyInfo = new CALNENIX.API.Core.StringValuePropertyInfo With {
                .Name = "MarketCode", 
                .ColumnName = "market_code", 
                .Type = GetType(System.String), 
                .PropertyType = PropertyTypeEnum.ValueProperty, 
                .Caption = "Market Code", 
                .Description = "This value property displays the market code.", 
                .IsValueType = True, 
                .AccessModifier = AccessModifiers.ReadOnly, 
                .TypeRef = "varchar" 
            }
            schema.Add(pi5)
            
            Dim pi4 As CALNENIX.API.Core.StringValuePropertyInfo = new CALNENIX.API.Core.StringValuePropertyInfo With {
                .Name = "ListCode", 
                .ColumnName = "List_Code", 
                .Type = GetType(System.String), 
                .PropertyType = PropertyTypeEnum.ValueProperty, 
                .Caption = "List Code", 
                .Description = "This value property displays the list code.", 
                .IsValueType = True, 
                .AccessModifier = AccessModifiers.ReadOnly, 
                .TypeRef = "varchar" 
            }
            schema.Add(pi4)
            
            Dim pi11 As CALNENIX.API.Core.StringValuePropertyInfo = new CALNENIX.API.Core.StringValuePropertyInfo With {
                .Name = "ListCategory", 
                .ColumnName = "List_Category", 
                .Type = GetType(System.String), 
                .PropertyType = PropertyTypeEnum.ValueProperty, 
                .Caption = "List Category", 
                .Description = "This value property displays the list category.", 
                .IsValueType = True, 
                .AccessModifier = AccessModifiers.ReadOnly, 
                .TypeRef = "varchar" 
            }
            schema.Add(pi11)
            
            ' Organization ids are limited to 8 characters and marked for upper case, with the ORG
            ' TypeRef shared by both.
            Dim pi6 As CALNENIX.API.Core.StringValuePropertyInfo = new CALNENIX.API.Core.StringValuePropertyInfo With {
                .Name = "OrganizationId", 
                .ColumnName = "ORG_ID", 
                .Type = GetType(System.String), 
                .PropertyType = PropertyTypeEnum.ValueProperty, 
                .Caption = "Organization", 
                .Description = "This value property displays the organization ID.", 
                .IsValueType = True, 
                .MaxLength = 8, 
                .Capitalization = CapitalizationRuleEnum.UpperCase, 
                .AccessModifier = AccessModifiers.ReadOnly, 
                .TypeRef = "ORG" 
            }
            schema.Add(pi6)
            
            Dim pi7 As CALNENIX.API.Core.StringValuePropertyInfo = new CALNENIX.API.Core.StringValuePropertyInfo With {
                .Name = "OrganizationUnitID", 
                .ColumnName = "ORG_UNIT_ID", 
                .Type = GetType(System.String), 
                .PropertyType = PropertyTypeEnum.ValueProperty, 
                .Caption = "Organization Unit", 
                .Description = "This value property displays the Org Unit ID.", 
                .IsValueType = True, 
                .MaxLength = 8, 
                .Capitalization = CapitalizationRuleEnum.UpperCase, 
                .AccessModifier = AccessModifiers.ReadOnly, 
                .TypeRef = "ORG" 
            }
            schema.Add(pi7)
            
            ' ListSourceCode is a code property typed as AppCode rather than a plain value. Its
            ' two CodeParameter entries, Type List_Source and Subsystem MKT, are attached before
            ' the info is added to the schema.
            Dim pi71 As CALNENIX.API.Core.CodePropertyInfo = new CALNENIX.API.Core.CodePropertyInfo With {
                .Name = "ListSourceCode", 
                .ColumnName = "List_Source_code", 
                .IsValueType = True, 
                .PropertyType = PropertyTypeEnum.CodeProperty, 
                .Type = GetType(CALNENIX.API.Core.AppCode), 
                .Caption = "List Source Code", 
                .Description = "List Source Code", 
                .IsRequired = True, 
                .AccessModifier = AccessModifiers.ReadOnly 
            }
            pi71.Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "List_Source", False))
            pi71.Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "MKT", False))
            schema.Add(pi71)

            ' Registering the finished schema in Schemas is the last step, after every property
            ' info has been added to it.
            Schemas.Add(schema)
        End Sub
        
        'Dynamically generated property description
        Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection
            ' Resolves the concrete item type for IMarketingMarketUsageView through App, so the
            ' descriptors describe items rather than the list.
            Dim Type As Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.MarketingInfo.IMarketingMarketUsageView))
            ' FlattenHierarchy widens the search to public static methods inherited from base
            ' classes, so a PropertyDescriptors declared on an ancestor is found too.
            Dim method As MethodInfo = Type.GetMethod("PropertyDescriptors", BindingFlags.Static Or BindingFlags.Public Or BindingFlags.FlattenHierarchy)
            If method Is Nothing Then
                ' When no such method exists anywhere in the hierarchy, TypeDescriptor supplies
                ' all of the type's properties with no custom ordering or filtering.
                Return TypeDescriptor.GetProperties(Type)
            Else
                ' Invoked with a Nothing target because the method is static, and with no
                ' arguments. The result must be a PropertyDescriptorCollection, or DirectCast
                ' throws InvalidCastException.
                Return DirectCast(method.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
            End If
        End Function
        
    End Class
End Namespace
