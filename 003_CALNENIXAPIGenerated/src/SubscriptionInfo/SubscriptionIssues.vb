' Holds a typed, data-bindable collection of subscription issue objects and describes the
' SUB_ISSUE table they map to as a schema of columns, derived values and related lists. The base
' collection does the storing, loading and binding. InitializeClass resolves the concrete list and
' item types from their interfaces, and InitializeSchema then builds the schema, reading the list
' interface that InitializeClass set, so the class setup must come first. Fill narrows the base
' filter to the three-part key ProductId, IssueSeq and SupplementSeq, which the schema also marks
' as key positions 1 to 3. The typed members forward to the base, casting between the issue
' interface and IBusinessObject.
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core

Namespace SubscriptionInfo
  ''' <summary>
  ''' Serializable pairs with the SerializationInfo constructor below so the collection can be
  ''' rebuilt from a serialized stream. Bindable and ListBindable let component-model designers and
  ''' binding code treat the class as a bindable list.
  ''' </summary>
  <Serializable(), System.ComponentModel.Description("A collection of SubscriptionIssue objects."),
 System.ComponentModel.Bindable(True),
 System.ComponentModel.ListBindable(True)>
  Public Class SubscriptionIssues 'GEN130
    Inherits BusinessObjectCollection
    Implements CALNENIX.API.SubscriptionInfo.ISubscriptionIssues

    ''' <summary>
    ''' Read by the public VolumeFirstLastIssueDateTable property. Nothing in this class assigns it,
    ''' so it reads as Nothing until code elsewhere in the assembly fills it, which Friend access
    ''' permits.
    ''' </summary>
    Friend _VolumeFirstLastIssueDateTable As Hashtable
    ''' <summary>
    ''' Backing flag for IsAutoGeneratingIssues. It starts as False, the Boolean default, and
    ''' changes only through that property's setter or Friend access from the same assembly.
    ''' </summary>
    Friend _IsAutoGeneratingIssues As Boolean

#Region "object creation"

    Public Sub New()
      MyBase.New()
    End Sub

    ''' <summary>
    ''' Each constructor only forwards its arguments to the matching base constructor. Any setup
    ''' specific to this class happens in the InitializeClass and InitializeSchema overrides, not
    ''' here.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
    End Sub

    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Deserialization constructor. The serialized state is restored entirely by the base class
    ''' from info and context, which keeps the Serializable attribute usable for this type.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' Sets up the collection's identity before the schema is built. The list and item interfaces
    ''' are stored first because the next lines resolve concrete types from them, and
    ''' InitializeSchema reads _ListInterface.FullName to name the schema.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
      ' A name passed to the (Name, ParentObject) constructor is kept. Only an empty name is
      ' replaced with the default "SubscriptionIssues".
      If Me.Name.Length = 0 Then Me.Name = "SubscriptionIssues"
      Me.CALNENIXNamespace = Global.CALNENIX.Enumerations.NamespaceEnum.SubscriptionInfo
      Me._ListInterface = GetType(Global.CALNENIX.API.SubscriptionInfo.ISubscriptionIssues)
      ' The concrete list type is not hard-coded. App.GetAPITypeForInterface maps the interface to
      ' whatever type is registered for it, so the mapping decides which implementation is used.
      Me._ListType = Global.App.GetAPITypeForInterface(Me._ListInterface)
      Me._ItemInterface = GetType(Global.CALNENIX.API.SubscriptionInfo.ISubscriptionIssue)
      ' Resolved the same way as the list type, from the item interface stored just above.
      ' Reordering these two lines would pass an unset interface to the lookup.
      Me._ItemType = Global.App.GetAPITypeForInterface(Me._ItemInterface)
    End Sub
#End Region

#Region "Custom Code Region"

    '***************************************************
    '* Custom code can be written within this region
    '* IT WILL NOT be replaced on generation
    '***************************************************

#End Region

#Region "typed collection"
    ''' <summary>
    ''' Typed indexer. It reads the base item and casts it to ISubscriptionIssue, so callers get the
    ''' issue interface without casting themselves.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal nIndex As Integer) As Global.CALNENIX.API.SubscriptionInfo.ISubscriptionIssue _
        Implements Global.CALNENIX.API.SubscriptionInfo.ISubscriptionIssues.Item
      Get
        ' Bounds are checked against Items.Count before reading. With three items, index 0 through
        ' 2 return an item, while 3 or -1 fall through to the Else branch.
        If nIndex >= 0 And nIndex < Me.Items.Count Then
          Return CType(MyBase.Item(nIndex), Global.CALNENIX.API.SubscriptionInfo.ISubscriptionIssue)
        Else
          ' An out-of-range index returns Nothing rather than raising an exception, so callers
          ' must test the result before using it.
          Return Nothing
        End If
      End Get
    End Property

    ''' <summary>
    ''' Loads the issues for one key. ProductId, IssueSeq and SupplementSeq are the three key
    ''' columns in the schema below, so the filter can match at most one issue row. The base Fill
    ''' then does the actual load.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal ProductId As Long, ByVal IssueSeq As Long, ByVal SupplementSeq As Long)
      ' Clears earlier criteria first. Without the reset, filters from a previous call would
      ' combine with these three and could narrow or empty the result.
      Me.Filter.Reset()
      Me.Filter.Add("ProductId", CStr(ProductId))
      Me.Filter.Add("IssueSeq", CStr(IssueSeq))
      Me.Filter.Add("SupplementSeq", CStr(SupplementSeq))
      ' The parameterless base Fill runs with the filter just built. The values were turned into
      ' strings with CStr, so product 42, issue 7, supplement 0 are sent as "42", "7" and "0".
      Me.Fill()
    End Sub

    ''' <summary>
    ''' Adds through the base collection after casting the issue to IBusinessObject.
    ''' </summary>
    Public Function Add(ByVal Item As Global.CALNENIX.API.SubscriptionInfo.ISubscriptionIssue) As Integer Implements Global.CALNENIX.API.SubscriptionInfo.ISubscriptionIssues.Add
      MyBase.Add(CType(Item, IBusinessObject))
      ' Returns Count - 1 as read after the base Add. For example, adding to an empty collection
      ' returns 0, and adding to one with five items returns 5.
      Return Me.Count - 1
    End Function

    ''' <summary>
    ''' Creation, including whatever the base does with the new object, is left entirely to
    ''' MyBase.AddNew. This method only casts the result to the issue interface.
    ''' </summary>
    Public Function AddNew() As Global.CALNENIX.API.SubscriptionInfo.ISubscriptionIssue Implements Global.CALNENIX.API.SubscriptionInfo.ISubscriptionIssues.AddNew
      Return CType(MyBase.AddNew, Global.CALNENIX.API.SubscriptionInfo.ISubscriptionIssue)
    End Function

    ''' <summary>
    ''' Gets a fresh object from BaseCreateNew and casts it to the issue interface. Unlike AddNew,
    ''' this method also sets the new-object flag itself.
    ''' </summary>
    Public Function CreateNew() As Global.CALNENIX.API.SubscriptionInfo.ISubscriptionIssue Implements Global.CALNENIX.API.SubscriptionInfo.ISubscriptionIssues.CreateNew
      Dim ReturnValue As IBusinessObject = MyBase.BaseCreateNew
      ' Flags the object as new, which separates it from rows that were loaded by Fill.
      ReturnValue.IsNewObjectFlag = True
      Return CType(ReturnValue, Global.CALNENIX.API.SubscriptionInfo.ISubscriptionIssue)
    End Function

    ''' <summary>
    ''' Casts to IBusinessObject so the base Remove overload is chosen. Otherwise this Overloads
    ''' member would match the call itself.
    ''' </summary>
    Public Overloads Sub Remove(ByVal Item As Global.CALNENIX.API.SubscriptionInfo.ISubscriptionIssue) Implements Global.CALNENIX.API.SubscriptionInfo.ISubscriptionIssues.Remove
      MyBase.Remove(CType(Item, IBusinessObject))
    End Sub

#End Region


    ''' <summary>
    ''' Read-only access to the Friend hashtable field. Callers get the field's reference and can
    ''' read or change the table's entries, but they cannot replace the table.
    ''' </summary>
    Public Overridable ReadOnly Property VolumeFirstLastIssueDateTable As System.Collections.Hashtable Implements CALNENIX.API.SubscriptionInfo.ISubscriptionIssues.VolumeFirstLastIssueDateTable
      Get
        Return Me._VolumeFirstLastIssueDateTable
      End Get
    End Property
    ''' <summary>
    ''' Plain get and set over _IsAutoGeneratingIssues. No validation or side effects happen on
    ''' assignment.
    ''' </summary>
    Public Overridable Property IsAutoGeneratingIssues As Boolean Implements CALNENIX.API.SubscriptionInfo.ISubscriptionIssues.IsAutoGeneratingIssues
      Get
        Return Me._IsAutoGeneratingIssues
      End Get
      Set(ByVal Value As Boolean)
        Me._IsAutoGeneratingIssues = Value
      End Set
    End Property
    Public Overridable Function CreateIssue(ByVal IssueDate As Date, Optional ByVal StartIssue As Integer = Nothing, Optional ByVal MailOffsetDays As Integer = -1, Optional ByVal IssueDescription As String = "") As CALNENIX.API.SubscriptionInfo.ISubscriptionIssue Implements CALNENIX.API.SubscriptionInfo.ISubscriptionIssues.CreateIssue
      Throw New NotImplementedException(" CreateIssue is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    Public Overridable Function CreateSupplement(ByVal SupplementForIssueNumber As Integer, ByVal SupplementIssuesDate As Date) As CALNENIX.API.SubscriptionInfo.ISubscriptionIssue Implements CALNENIX.API.SubscriptionInfo.ISubscriptionIssues.CreateSupplement
      Throw New NotImplementedException(" CreateSupplement is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    Public Overridable Function CreateVolume(ByVal VolumeNumber As Integer, ByVal IssuesPerVolume As Integer, ByVal IssueInterval As CALNENIX.Enumerations.ProductInfo.ProductInfoEnumerations.IssueInterval, ByVal VolumeStartDate As Date, ByVal NoOfVolumes As Integer, Optional ByVal MailOffsetDays As Integer = -1) As Boolean Implements CALNENIX.API.SubscriptionInfo.ISubscriptionIssues.CreateVolume
      Throw New NotImplementedException(" CreateVolume is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    Public Overridable Function CreateIssue() As CALNENIX.API.SubscriptionInfo.ISubscriptionIssue Implements CALNENIX.API.SubscriptionInfo.ISubscriptionIssues.CreateIssue
      Throw New NotImplementedException(" CreateIssue is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    Public Overridable Function GetIssueStartDate() As Date Implements CALNENIX.API.SubscriptionInfo.ISubscriptionIssues.GetIssueStartDate
      Throw New NotImplementedException(" GetIssueStartDate is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    Public Overridable Function GetIssueInterval() As Integer Implements CALNENIX.API.SubscriptionInfo.ISubscriptionIssues.GetIssueInterval
      Throw New NotImplementedException(" GetIssueInterval is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    Public Overridable Function GetNextSystemIssueId() As Long Implements CALNENIX.API.SubscriptionInfo.ISubscriptionIssues.GetNextSystemIssueId
      Throw New NotImplementedException(" GetNextSystemIssueId is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    Public Overridable Function DeleteIssues(ByVal StartingIssue As CALNENIX.API.SubscriptionInfo.ISubscriptionIssue, ByVal ProductId As Integer) As Boolean Implements CALNENIX.API.SubscriptionInfo.ISubscriptionIssues.DeleteIssues
      Throw New NotImplementedException(" DeleteIssues is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    Public Overridable Function DeleteSupplements(ByVal StartingSupplement As CALNENIX.API.SubscriptionInfo.ISubscriptionIssue, ByVal ProductId As Integer) As Boolean Implements CALNENIX.API.SubscriptionInfo.ISubscriptionIssues.DeleteSupplements
      Throw New NotImplementedException(" DeleteSupplements is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    Public Overridable Function GetUpdateCommand() As CALNENIX.Interfaces.IRequestSet Implements CALNENIX.API.SubscriptionInfo.ISubscriptionIssues.GetUpdateCommand
      Throw New NotImplementedException(" GetUpdateCommand is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

#Region "property descriptors"

    ''' <summary>
    ''' Builds the single schema for this collection: the SUB_ISSUE table, its key and value
    ''' columns, three related lists, and column-less transient values. The finished schema is added
    ''' to Me.Schemas at the end. Properties that set a ColumnName map to table columns, while those
    ''' that set none are derived values.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
      Dim Schema As Global.CALNENIX.API.Core.ISchema = New Global.CALNENIX.API.Core.Schema
      ' The schema takes its name from the list interface's full name. That is why InitializeClass
      ' must have run first: if _ListInterface were unset, this line would throw.
      Schema.Name = Me._ListInterface.FullName
      Schema.ItemCaption = "Subscription Issue"
      Schema.TableName = "SUB_ISSUE"
      ' Marks the source as a table, pairing with TableName SUB_ISSUE above.
      Schema.DatabaseObjectType = Global.CALNENIX.API.Core.DatabaseObjectTypeEnum.Table

      ' These two variables are reused for every long-valued property and every list property
      ' below. Each block assigns a New instance before setting fields, so the schema never
      ' receives the same object twice.
      Dim DefaultProperty As Global.CALNENIX.API.Core.LongValuePropertyInfo
      Dim ItemsProperty As Global.CALNENIX.API.Core.ListPropertyInfo
      '$PROPERTY-FRAGMENT-BEGIN

      ' [Product Id]
      DefaultProperty = New Global.CALNENIX.API.Core.LongValuePropertyInfo
      ' ProductId is key position 1, the first part of the composite key that Fill filters on.
      ' Unlike IssueSeq and SupplementSeq, it sets no read-only-on-update flag.
      With DefaultProperty
        .Name = "ProductId"
        .ColumnName = "PRODUCT_ID"
        .Type = GetType(Long)
        .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
        .Caption = "Product ID"
        .Description = "This value property displays the product ID."
        .IsValueType = True
        .IsRequired = True
        .KeyPosition = 1
        .MinValue = 0
        ' 999999999999 has twelve digits. That is far above Integer.MaxValue (2147483647), so the
        ' property is typed Long and uses LongValuePropertyInfo.
        .MaxValue = 999999999999
        .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Protected
        .TypeRef = "NUMERIC_ID"

      End With
      Schema.Add(DefaultProperty)

      ' [Issue Seq]
      DefaultProperty = New Global.CALNENIX.API.Core.LongValuePropertyInfo
      With DefaultProperty
        .Name = "IssueSeq"
        .ColumnName = "ISSUE_SEQ"
        .Type = GetType(Long)
        .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
        .Caption = "Issue Sequence"
        .Description = "This value property displays the issue sequence."
        .IsValueType = True
        .IsRequired = True
        ' Once saved, the sequence number cannot be changed on update, so the key position it
        ' holds stays stable for child rows that refer to it.
        .IsReadOnly.OnUpdate = True
        .KeyPosition = 2
        .MinValue = 0
        .MaxValue = 999999999999
        .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Protected
        .TypeRef = "NUMERIC_ID"

      End With
      Schema.Add(DefaultProperty)

      ' [Supplement Seq]
      DefaultProperty = New Global.CALNENIX.API.Core.LongValuePropertyInfo
      With DefaultProperty
        .Name = "SupplementSeq"
        .ColumnName = "SUPPLEMENT_SEQ"
        .Type = GetType(Long)
        .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
        .Caption = "Supp Sequence"
        .Description = "This value property displays the supplement sequence."
        .IsValueType = True
        .IsRequired = True
        .IsReadOnly.OnUpdate = True
        .KeyPosition = 3
        ' SupplementSeq defaults to 0, the value a row takes when no supplement sequence is given.
        ' It is key position 3 and, like IssueSeq, read-only on update.
        .DefaultValue = 0
        .MinValue = 0
        .MaxValue = 999999999999
        .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Protected
        .TypeRef = "NUMERIC_ID"

      End With
      Schema.Add(DefaultProperty)

      ' [Volume]
      Dim IntegerDefaultProperty = New Global.CALNENIX.API.Core.IntegerValuePropertyInfo
      With IntegerDefaultProperty
        .Name = "Volume"
        .ColumnName = "VOLUME"
        .Type = GetType(Integer)
        .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
        .Caption = "Volume"
        .Description = "This value property displays the issue volume."
        .IsValueType = True
        .IsRequired = True
        ' Volume is required, defaults to 0 and is locked on update like the sequence columns. Its
        ' range of 0 to 99999 fits the Integer type used here.
        .IsReadOnly.OnUpdate = True
        .DefaultValue = 0
        .MinValue = 0
        .MaxValue = 99999
        .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Protected
        .TypeRef = "NUMERIC_ID"

      End With
      Schema.Add(IntegerDefaultProperty)

      ' [Issue]
      Dim StringDefaultProperty = New Global.CALNENIX.API.Core.StringValuePropertyInfo
      With StringDefaultProperty
        .Name = "Issue"
        .ColumnName = "ISSUE"
        .Type = GetType(String)
        .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
        .Caption = "Issue"
        .Description = "This value property displays the issue."
        .IsValueType = True
        .IsRequired = True
        ' The issue label holds at most 12 characters, and the description below holds at most 50.
        .MaxLength = 12
        .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Protected
        .TypeRef = "varchar"

      End With
      Schema.Add(StringDefaultProperty)

      ' [Description]
      StringDefaultProperty = New Global.CALNENIX.API.Core.StringValuePropertyInfo
      With StringDefaultProperty
        .Name = "Description"
        .ColumnName = "DESCR"
        .Type = GetType(String)
        .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
        .Caption = "Description"
        .Description = "This value property displays the description."
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 50
        .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Protected
        .TypeRef = "MEDIUM_DESCRIPTION"

      End With
      Schema.Add(StringDefaultProperty)

      ' [Issue Date]
      Dim DateDefaultProperty = New Global.CALNENIX.API.Core.DateValuePropertyInfo
      With DateDefaultProperty
        .Name = "IssueDate"
        .ColumnName = "ISSUE_DATE"
        .Type = GetType(Date)
        .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
        .Caption = "Issue Date"
        .Description = "This value property displays the issue date."
        .IsValueType = True
        .IsRequired = True
        .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Protected
        .TypeRef = "datetime"
        ' IssueDate is the only property in this schema marked for advanced search.
        .IsAvailableforAdvancedSearch = True

      End With
      Schema.Add(DateDefaultProperty)

      ' [Fulfill Date]
      DateDefaultProperty = New Global.CALNENIX.API.Core.DateValuePropertyInfo
      With DateDefaultProperty
        .Name = "FulfillDate"
        .ColumnName = "FULFILL_DATE"
        .Type = GetType(Date)
        .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
        .Caption = "Fulfill Date"
        .Description = "This value property displays the fulfill date."
        .IsValueType = True
        ' FulfillDate is read-only on both insert and update, so the schema never lets callers
        ' write it when saving. It is also the only date column here with both flags set.
        .IsReadOnly.OnInsert = True
        .IsReadOnly.OnUpdate = True
        .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Protected
        .TypeRef = "datetime"

      End With
      Schema.Add(DateDefaultProperty)

      ' [Mail Date]
      DateDefaultProperty = New Global.CALNENIX.API.Core.DateValuePropertyInfo
      With DateDefaultProperty
        .Name = "MailDate"
        .ColumnName = "MAIL_DATE"
        .Type = GetType(Date)
        .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
        .Caption = "Mail Date"
        .Description = "This value property displays the date the issue was mailed."
        .IsValueType = True
        .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Protected
        .TypeRef = "datetime"

      End With
      Schema.Add(DateDefaultProperty)

      ' [Ordered Quantity]
      DefaultProperty = New Global.CALNENIX.API.Core.LongValuePropertyInfo
      With DefaultProperty
        .Name = "OrderedQuantity"
        .ColumnName = "ORDERED_QTY"
        .Type = GetType(Long)
        .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
        .Caption = "Quantity"
        .Description = "This value property displays the amount ordered."
        .IsValueType = True
        .IsRequired = True
        ' The quantity columns in these blocks share one pattern: required, default 0, and a range
        ' of 0 to 9999999999. Those ten digits also exceed the Integer range, hence the Long type.
        .DefaultValue = 0
        .MinValue = 0
        .MaxValue = 9999999999
        .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Protected
        .TypeRef = "QUANTITY"

      End With
      Schema.Add(DefaultProperty)

      ' [Damaged Quantity]
      DefaultProperty = New Global.CALNENIX.API.Core.LongValuePropertyInfo
      With DefaultProperty
        .Name = "DamagedQuantity"
        .ColumnName = "DAMAGED_QTY"
        .Type = GetType(Long)
        .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
        .Caption = "Damaged Quantity"
        .Description = "This value property displays the amount of issues that were damaged."
        .IsValueType = True
        .IsRequired = True
        .DefaultValue = 0
        .MinValue = 0
        .MaxValue = 9999999999
        .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Protected
        .TypeRef = "QUANTITY"

      End With
      Schema.Add(DefaultProperty)

      ' [Fulfilled Quantity]
      DefaultProperty = New Global.CALNENIX.API.Core.LongValuePropertyInfo
      With DefaultProperty
        .Name = "FulfilledQuantity"
        .ColumnName = "FULFILLED_QTY"
        .Type = GetType(Long)
        .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
        .Caption = "Fulfilled Quantity"
        .Description = "This value property displays the fulfilled quantity."
        .IsValueType = True
        .IsRequired = True
        .DefaultValue = 0
        .MinValue = 0
        .MaxValue = 9999999999
        .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Protected
        .TypeRef = "QUANTITY"

      End With
      Schema.Add(DefaultProperty)

      ' [Back Issues Quantity]
      DefaultProperty = New Global.CALNENIX.API.Core.LongValuePropertyInfo
      With DefaultProperty
        .Name = "BackIssuesQuantity"
        .ColumnName = "BACK_ISSUES_QTY"
        .Type = GetType(Long)
        .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
        .Caption = "Back Issues Quantity"
        .Description = "This value property displays the amount of back issues sent."
        .IsValueType = True
        .IsRequired = True
        .DefaultValue = 0
        .MinValue = 0
        .MaxValue = 9999999999
        .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Protected
        .TypeRef = "QUANTITY"

      End With
      Schema.Add(DefaultProperty)

      ' [Single Copy Quantity]
      DefaultProperty = New Global.CALNENIX.API.Core.LongValuePropertyInfo
      With DefaultProperty
        .Name = "SingleCopyQuantity"
        .ColumnName = "SINGLE_COPY_QTY"
        .Type = GetType(Long)
        .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
        .Caption = "Single Copy Quantity"
        .Description = "This value property displays the amount of single copies."
        .IsValueType = True
        .IsRequired = True
        .DefaultValue = 0
        .MinValue = 0
        .MaxValue = 9999999999
        .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Protected
        .TypeRef = "QUANTITY"

      End With
      Schema.Add(DefaultProperty)

      ' [Available Quantity]
      DefaultProperty = New Global.CALNENIX.API.Core.LongValuePropertyInfo
      With DefaultProperty
        .Name = "AvailableQuantity"
        .ColumnName = "AVAILABLE_QTY"
        .Type = GetType(Long)
        .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
        .Caption = "Available Quantity"
        .Description = "This value property displays the amount of available issues."
        .IsValueType = True
        .IsRequired = True
        .DefaultValue = 0
        .MinValue = 0
        .MaxValue = 9999999999
        .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Protected
        .TypeRef = "QUANTITY"

      End With
      Schema.Add(DefaultProperty)

      ' [Pages]
      IntegerDefaultProperty = New Global.CALNENIX.API.Core.IntegerValuePropertyInfo
      With IntegerDefaultProperty
        .Name = "Pages"
        .ColumnName = "PAGES"
        .Type = GetType(Integer)
        .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
        .Caption = "Total Pages"
        .Description = "This value property displays the pages in the issue."
        .IsValueType = True
        .DefaultValue = 0
        .MinValue = 0
        .MaxValue = 99999
        .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Protected
        .TypeRef = "numeric"

      End With
      Schema.Add(IntegerDefaultProperty)

      ' [Start Page]
      IntegerDefaultProperty = New Global.CALNENIX.API.Core.IntegerValuePropertyInfo
      With IntegerDefaultProperty
        .Name = "StartPage"
        .ColumnName = "START_PAGE"
        .Type = GetType(Integer)
        .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
        .Caption = "Start Page"
        .Description = "This value property displays the start page of the issue."
        .IsValueType = True
        .DefaultValue = 0
        .MinValue = 0
        .MaxValue = 99999
        .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Protected
        .TypeRef = "numeric"

      End With
      Schema.Add(IntegerDefaultProperty)

      ' [Total]
      IntegerDefaultProperty = New Global.CALNENIX.API.Core.IntegerValuePropertyInfo
      ' The bracketed label says Total, but the property name is AdvertisingPages and the column
      ' is ADV_PAGES. Code must use the Name, not the caption, when reading the value.
      With IntegerDefaultProperty
        .Name = "AdvertisingPages"
        .ColumnName = "ADV_PAGES"
        .Type = GetType(Integer)
        .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
        .Caption = "Total"
        .Description = "This value property displays the amount of pages dedicated to advertisements."
        .IsValueType = True
        .DefaultValue = 0
        .MinValue = 0
        .MaxValue = 99999
        .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Protected
        .TypeRef = "numeric"

      End With
      Schema.Add(IntegerDefaultProperty)

      ' [Added By]
      StringDefaultProperty = New Global.CALNENIX.API.Core.StringValuePropertyInfo
      With StringDefaultProperty
        .Name = "AddedBy"
        .ColumnName = "ADDOPER"
        .Type = GetType(String)
        .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
        .Caption = "Added by"
        .Description = "This value property displays the name of the person who added the record."
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 20
        ' The AllUpper rule applies to both AddedBy and ChangedBy, each limited to 20 characters.
        ' AddedBy is required, while ChangedBy below is not.
        .Capitalization = Global.CALNENIX.Enumerations.CapitalizationRuleEnum.AllUpper
        .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Protected
        .TypeRef = "USER_ID"

      End With
      Schema.Add(StringDefaultProperty)

      ' [Added On]
      DateDefaultProperty = New Global.CALNENIX.API.Core.DateValuePropertyInfo
      With DateDefaultProperty
        .Name = "AddedOn"
        .ColumnName = "ADDDATE"
        .Type = GetType(Date)
        .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
        .Caption = "Added on"
        .Description = "This value property displays the date the record was added."
        .IsValueType = True
        .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Protected
        .TypeRef = "datetime"

      End With
      Schema.Add(DateDefaultProperty)

      ' [Modified By]
      StringDefaultProperty = New Global.CALNENIX.API.Core.StringValuePropertyInfo
      With StringDefaultProperty
        .Name = "ChangedBy"
        .ColumnName = "MODOPER"
        .Type = GetType(String)
        .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
        .Caption = "Modified by"
        .Description = "This value property displays the name of the person who last modified the record."
        .IsValueType = True
        .MaxLength = 20
        .Capitalization = Global.CALNENIX.Enumerations.CapitalizationRuleEnum.AllUpper
        .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Protected
        .TypeRef = "USER_ID"

      End With
      Schema.Add(StringDefaultProperty)

      ' [Modified On]
      DateDefaultProperty = New Global.CALNENIX.API.Core.DateValuePropertyInfo
      With DateDefaultProperty
        .Name = "ChangedOn"
        .ColumnName = "MODDATE"
        .Type = GetType(Date)
        .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
        .Caption = "Modified on"
        .Description = "This value property displays the date the record was last modified."
        .IsValueType = True
        .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Protected
        .TypeRef = "datetime"

      End With
      Schema.Add(DateDefaultProperty)

      ' [Concurrency Id]
      DefaultProperty = New Global.CALNENIX.API.Core.LongValuePropertyInfo
      With DefaultProperty
        .Name = "ConcurrencyId"
        .ColumnName = "CONCURRENCY_ID"
        .Type = GetType(Long)
        .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
        .Caption = "Concurrency ID"
        .Description = "This value property displays the concurrency ID."
        .IsValueType = True
        ' ConcurrencyId is neither required nor given a default, and it is not part of the key.
        .MinValue = 0
        .MaxValue = 999999999999
        .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Protected
        .TypeRef = "CONCURRENCY_ID"

      End With
      Schema.Add(DefaultProperty)

      ' [Display Ad Pages]
      IntegerDefaultProperty = New Global.CALNENIX.API.Core.IntegerValuePropertyInfo
      With IntegerDefaultProperty
        .Name = "AdvertisingDisplayAdPages"
        .ColumnName = "ADV_DISPLAY_AD_PAGES"
        .Type = GetType(Integer)
        .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
        .Caption = "Display Ad Pages"
        .Description = "This value property displays the number of pages dedicated to Display Advertisements."
        .IsValueType = True
        .DefaultValue = 0
        .MinValue = 0
        .MaxValue = 99999
        .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Protected
        .TypeRef = "numeric"

      End With
      Schema.Add(IntegerDefaultProperty)

      ' [Classified Ad Pages]
      IntegerDefaultProperty = New Global.CALNENIX.API.Core.IntegerValuePropertyInfo
      With IntegerDefaultProperty
        .Name = "AdvertisingClassifiedAdPages"
        .ColumnName = "ADV_CLASSIFIED_AD_PAGES"
        .Type = GetType(Integer)
        .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
        .Caption = "Classified Ad Pages"
        .Description = "This value property displays the number of pages dedicated to Classified Advertisements."
        .IsValueType = True
        .DefaultValue = 0
        .MinValue = 0
        .MaxValue = 99999
        .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Protected
        .TypeRef = "numeric"

      End With
      Schema.Add(IntegerDefaultProperty)

      ' [Ad Space Close Date]
      DateDefaultProperty = New Global.CALNENIX.API.Core.DateValuePropertyInfo
      With DateDefaultProperty
        .Name = "AdSpaceCloseDate"
        .ColumnName = "AD_SPACE_CLOSE_DATE"
        .Type = GetType(Date)
        .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
        .Caption = "Ad Space Close Date"
        .Description = "This value property displays the final date advertisement space can be purchased in the issue."
        .IsValueType = True
        .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Protected
        .TypeRef = "datetime"

      End With
      Schema.Add(DateDefaultProperty)

      ' [Digital File Due Date]
      DateDefaultProperty = New Global.CALNENIX.API.Core.DateValuePropertyInfo
      With DateDefaultProperty
        .Name = "DigitalFileDueDate"
        .ColumnName = "DIGITAL_FILE_DUE_DATE"
        .Type = GetType(Date)
        .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
        .Caption = "Digital File Due Date"
        .Description = "This value property displays the date on which digital files are due for the advertisement."
        .IsValueType = True
        .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Protected
        .TypeRef = "datetime"

      End With
      Schema.Add(DateDefaultProperty)

      ' [Art Due Date]
      DateDefaultProperty = New Global.CALNENIX.API.Core.DateValuePropertyInfo
      With DateDefaultProperty
        .Name = "ArtDueDate"
        .ColumnName = "ART_DUE_DATE"
        .Type = GetType(Date)
        .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
        .Caption = "Art Due Date"
        .Description = "This value property displays the date on which the art for the advertisment is due."
        .IsValueType = True
        .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Protected
        .TypeRef = "datetime"

      End With
      Schema.Add(DateDefaultProperty)

      ' [Copy Due Date]
      DateDefaultProperty = New Global.CALNENIX.API.Core.DateValuePropertyInfo
      With DateDefaultProperty
        .Name = "CopyDueDate"
        .ColumnName = "COPY_DUE_DATE"
        .Type = GetType(Date)
        .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
        .Caption = "Copy Due Date"
        .Description = "This value property displays the date on which the copy is due for the advertisement."
        .IsValueType = True
        .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Protected
        .TypeRef = "datetime"

      End With
      Schema.Add(DateDefaultProperty)

      ' [Camera Ready Due Date]
      DateDefaultProperty = New Global.CALNENIX.API.Core.DateValuePropertyInfo
      With DateDefaultProperty
        .Name = "CameraReadyDueDate"
        .ColumnName = "CAMERA_READY_DUE_DATE"
        .Type = GetType(Date)
        .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
        .Caption = "Camera Ready Due Date"
        .Description = "This value property displays the date on which the camera ready items are due for the advertisement."
        .IsValueType = True
        .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Protected
        .TypeRef = "datetime"

      End With
      Schema.Add(DateDefaultProperty)

      ' [Replacement QTY]
      DefaultProperty = New Global.CALNENIX.API.Core.LongValuePropertyInfo
      With DefaultProperty
        .Name = "ReplacementQTY"
        .ColumnName = "REPLACEMENT_QTY"
        .Type = GetType(Long)
        .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
        .Caption = "Replacement Quantity"
        .Description = "This value property displays the replaced quantity."
        .IsValueType = True
        .IsRequired = True
        .DefaultValue = 0
        .MinValue = 0
        ' ReplacementQTY shares the QUANTITY type reference with the other quantity columns, but
        ' its maximum is 9999999, seven digits, rather than ten.
        .MaxValue = 9999999
        .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Protected
        .TypeRef = "QUANTITY"

      End With
      Schema.Add(DefaultProperty)

      ' [Articles]
      ItemsProperty = New Global.CALNENIX.API.Core.ListPropertyInfo
      ' Child list of articles in this issue. No ColumnName is set, since the list comes from a
      ' relationship rather than a table column.
      With ItemsProperty
        .Name = "Articles"
        .Type = GetType(Global.CALNENIX.API.SubscriptionInfo.ISubscriptionArticles)
        .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.List
        .Caption = ""
        .Description = "This list property displays the articles that are in this issue."
        .IsValueType = False

        ' The relationship names the collection interface; the concrete type would come from the
        ' same interface-to-type mapping used in InitializeClass.
        .Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.SubscriptionInfo.ISubscriptionArticles)
        .Relationship.MinOccurs = 0
        ' MinOccurs and MaxOccurs are both 0 for Articles and Fulfillments, while the Product
        ' lookup below sets MaxOccurs to 1.
        .Relationship.MaxOccurs = 0

        ' The three pairs link each article's ProductId, IssueSeq and SupplementSeq to the
        ' same-named key fields of the issue, matching key positions 1 to 3. Fulfillments below
        ' repeats the same three pairs.
        .Relationship.Add(New Global.CALNENIX.API.Core.RelationshipPair("ProductId", "ProductId", True, Global.CALNENIX.Enumerations.ValuePropogationFlags.AlwaysOverwriteOnInsert))
        .Relationship.Add(New Global.CALNENIX.API.Core.RelationshipPair("IssueSeq", "IssueSeq", True, Global.CALNENIX.Enumerations.ValuePropogationFlags.AlwaysOverwriteOnInsert))
        .Relationship.Add(New Global.CALNENIX.API.Core.RelationshipPair("SupplementSeq", "SupplementSeq", True, Global.CALNENIX.Enumerations.ValuePropogationFlags.AlwaysOverwriteOnInsert))

        .Relationship.RelationshipType = Global.CALNENIX.Enumerations.RelationshipTypeEnum.Standard
        .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Protected
      End With
      Schema.Add(ItemsProperty)

      ' [Fulfillments]
      ItemsProperty = New Global.CALNENIX.API.Core.ListPropertyInfo
      With ItemsProperty
        .Name = "Fulfillments"
        .Type = GetType(Global.CALNENIX.API.SubscriptionInfo.ISubscriptionIssueFulfillments)
        .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.List
        .Caption = ""
        .Description = "This list property displays the fulfillments."
        .IsValueType = False

        .Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.SubscriptionInfo.ISubscriptionIssueFulfillments)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 0

        .Relationship.Add(New Global.CALNENIX.API.Core.RelationshipPair("ProductId", "ProductId", True, Global.CALNENIX.Enumerations.ValuePropogationFlags.AlwaysOverwriteOnInsert))
        .Relationship.Add(New Global.CALNENIX.API.Core.RelationshipPair("IssueSeq", "IssueSeq", True, Global.CALNENIX.Enumerations.ValuePropogationFlags.AlwaysOverwriteOnInsert))
        .Relationship.Add(New Global.CALNENIX.API.Core.RelationshipPair("SupplementSeq", "SupplementSeq", True, Global.CALNENIX.Enumerations.ValuePropogationFlags.AlwaysOverwriteOnInsert))

        .Relationship.RelationshipType = Global.CALNENIX.Enumerations.RelationshipTypeEnum.Standard
        .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Protected
      End With
      Schema.Add(ItemsProperty)

      ' [Product]
      ItemsProperty = New Global.CALNENIX.API.Core.ListPropertyInfo
      With ItemsProperty
        .Name = "Product"
        .Type = GetType(Global.CALNENIX.API.ProductInfo.IProduct)
        .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.List
        .Caption = "Product"
        .Description = "This list property displays the product."
        .IsValueType = False

        ' Product is declared with the single-item IProduct type, but the relationship points at
        ' the IProducts collection interface. It joins on ProductId alone.
        .Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.ProductInfo.IProducts)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 1

        .Relationship.Add(New Global.CALNENIX.API.Core.RelationshipPair("ProductId", "ProductId", True, Global.CALNENIX.Enumerations.ValuePropogationFlags.AlwaysOverwriteOnInsert))

        ' Lookup, unlike the Standard type used by Articles and Fulfillments, and bounded to at
        ' most one related row by MaxOccurs 1.
        .Relationship.RelationshipType = Global.CALNENIX.Enumerations.RelationshipTypeEnum.Lookup
        .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Protected
      End With
      Schema.Add(ItemsProperty)

      ' [Is Issue Date Valid]
      Dim BooleanDefaultProperty = New Global.CALNENIX.API.Core.BooleanValuePropertyInfo
      ' From here to the end, every property sets no ColumnName, and their descriptions call them
      ' transient. They hold validity flags, an end date and calculated advertising figures that
      ' are not read from SUB_ISSUE columns.
      With BooleanDefaultProperty
        .Name = "IsIssueDateValid"
        .Type = GetType(Boolean)
        .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
        .Caption = "Is Issue Date Valid"
        .Description = "This transient property is TRUE if nothing conflicts with the issue dates."
        .IsValueType = True
        .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Protected
      End With
      Schema.Add(BooleanDefaultProperty)

      ' [Is Mail Date Valid]
      BooleanDefaultProperty = New Global.CALNENIX.API.Core.BooleanValuePropertyInfo
      With BooleanDefaultProperty
        .Name = "IsMailDateValid"
        .Type = GetType(Boolean)
        .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
        .Caption = "Is Mail Date Valid"
        .Description = "This transient property is TRUE if nothing conflicts with the mail date of the issue."
        .IsValueType = True
        .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Protected
      End With
      Schema.Add(BooleanDefaultProperty)

      ' [Issue End Date]
      DateDefaultProperty = New Global.CALNENIX.API.Core.DateValuePropertyInfo
      With DateDefaultProperty
        .Name = "IssueEndDate"
        .Type = GetType(Date)
        .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
        .Caption = "Issue End Date"
        .Description = "This transient property displays the issue end date."
        .IsValueType = True
        .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Protected
      End With
      Schema.Add(DateDefaultProperty)

      ' [Is Product Issue Based]
      BooleanDefaultProperty = New Global.CALNENIX.API.Core.BooleanValuePropertyInfo
      With BooleanDefaultProperty
        .Name = "IsProductIssueBased"
        .Type = GetType(Boolean)
        .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
        .Caption = "Is Product Issue Based"
        .Description = "This transient property is TRUE if the product is issue based.  It will be FALSE if the product is volume based."
        .IsValueType = True
        .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Protected
        ' Defaults to False. By its description, False means the product is volume based.
        .DefaultValue = False
      End With
      Schema.Add(BooleanDefaultProperty)

      ' [Percent]
      Dim DecimalDefaultProperty = New Global.CALNENIX.API.Core.DecimalValuePropertyInfo
      ' The Decimal transient values (AdvertisingPercent and the four Calculated ones) each
      ' default to 0.
      With DecimalDefaultProperty
        .Name = "AdvertisingPercent"
        .Type = GetType(Decimal)
        .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
        .Caption = "Percent"
        .Description = "This transient property displays the percent of pages in the issue dedicated to advertising."
        .IsValueType = True
        .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Protected
        .DefaultValue = 0
      End With
      Schema.Add(DecimalDefaultProperty)

      ' [Is Fulfilled]
      BooleanDefaultProperty = New Global.CALNENIX.API.Core.BooleanValuePropertyInfo
      With BooleanDefaultProperty
        .Name = "IsFulfilled"
        .Type = GetType(Boolean)
        .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
        .Caption = "Fullfilled"
        .Description = "This transient property displays whether the issue is fulfilled."
        .IsValueType = True
        .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Protected
      End With
      Schema.Add(BooleanDefaultProperty)

      ' [Calculated Advertising Percent]
      DecimalDefaultProperty = New Global.CALNENIX.API.Core.DecimalValuePropertyInfo
      With DecimalDefaultProperty
        .Name = "CalculatedAdvertisingPercent"
        .Type = GetType(Decimal)
        .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
        .Caption = ""
        .Description = "This transient property displays calculated Advertising Percent."
        .IsValueType = True
        .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Protected
        .DefaultValue = 0
      End With
      Schema.Add(DecimalDefaultProperty)

      ' [Calculated Advertising Pages]
      DecimalDefaultProperty = New Global.CALNENIX.API.Core.DecimalValuePropertyInfo
      With DecimalDefaultProperty
        .Name = "CalculatedAdvertisingPages"
        .Type = GetType(Decimal)
        .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
        .Caption = ""
        .Description = "This transient property displays the Total Calcutated Advertising Pages."
        .IsValueType = True
        .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Protected
        .DefaultValue = 0
      End With
      Schema.Add(DecimalDefaultProperty)

      ' [Calculated Display Ad Pages]
      DecimalDefaultProperty = New Global.CALNENIX.API.Core.DecimalValuePropertyInfo
      With DecimalDefaultProperty
        .Name = "CalculatedDisplayAdPages"
        .Type = GetType(Decimal)
        .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
        .Caption = ""
        .Description = "This transient property displays the Calcutated Display Ad Pages."
        .IsValueType = True
        .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Protected
        .DefaultValue = 0
      End With
      Schema.Add(DecimalDefaultProperty)

      ' [Calculated Classified Ad Pages]
      DecimalDefaultProperty = New Global.CALNENIX.API.Core.DecimalValuePropertyInfo
      With DecimalDefaultProperty
        .Name = "CalculatedClassifiedAdPages"
        .Type = GetType(Decimal)
        .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
        .Caption = ""
        .Description = "This transient property displays the Calcutated Classified Ad Pages."
        .IsValueType = True
        .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Protected
        .DefaultValue = 0
      End With
      Schema.Add(DecimalDefaultProperty)

      '$PROPERTY-FRAGMENT-END
      Me.Schemas.Add(Schema)
    End Sub

    ''' <summary>
    ''' Shared, so it needs no collection instance. It returns property descriptors for the item
    ''' type, not for this list.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
      ' The item type is resolved through the same App mapping as _ItemType, but directly from the
      ' interface, because a Shared method cannot read instance fields.
      Dim APIType As Type = Global.App.GetAPITypeForInterface(GetType(Global.CALNENIX.API.SubscriptionInfo.ISubscriptionIssue))
      ' FlattenHierarchy with Static lets a public static PropertyDescriptors declared on a base
      ' class of the item type be found too. GetMethod raises AmbiguousMatchException if more than
      ' one public static overload with that name exists.
      Dim method As System.Reflection.MethodInfo = APIType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.FlattenHierarchy)
      If method Is Nothing Then
        ' With no such method on the item type, the standard component-model reflection over the
        ' type's properties is used instead.
        Return System.ComponentModel.TypeDescriptor.GetProperties(APIType)
      Else
        ' Invoked with no target, since the method is static, and with no arguments. This succeeds
        ' only if the found method takes no parameters and returns a PropertyDescriptorCollection;
        ' otherwise Invoke or the cast throws.
        Return CType(method.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
      End If
    End Function
#End Region

  End Class

End Namespace
