' Provides a bindable, typed collection of BPA Paragraph 3A records that is mapped onto the
' BPA_PARAGRAPH_3A view and built on BusinessObjectCollection. InitializeClass names the list and
' looks up the concrete list and item types from their interfaces. InitializeSchema reads
' _ListInterface, so InitializeClass has to run before it. InitializeSchema then describes twenty
' properties: ten key columns, five figures columns, four audit columns and a concurrency column.
' Fill turns the ten key values into Filter entries and hands over to the base Fill. Item, Add,
' AddNew, CreateNew and Remove wrap base members so callers get IBPAParagraph3A, and
' PropertyDescriptors supplies binding metadata for the item type without needing an instance.
Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace MiscellaneousInfo
  ''' <summary>
  ''' Serializable pairs with the SerializationInfo constructor below, while ListBindable and
  ''' Bindable mark the collection and its members for data binding in designers and grids.
  ''' </summary>
  <Serializable(),
   ListBindable(True),
   Bindable(True),
   Description("A collection of BPA Paragraph 3A objects")>
  Public Class BPAParagraph3As
    Inherits CALNENIX.API.Core.BusinessObjectCollection
    Implements CALNENIX.API.MiscellaneousInfo.IBPAParagraph3As


#Region " Constructors "
    '''------------------------------------------------------------------------------
    ''' <summary>
    ''' Initializes a new instance of the <see cref="BPAParagraph3As" /> class.
    ''' </summary>
    '''------------------------------------------------------------------------------
    Public Sub New()
      ' Leaves the Name empty, so InitializeClass later gives it the default name BPAParagraph3As.
      MyBase.New()
    End Sub

    '''------------------------------------------------------------------------------
    ''' <summary>
    ''' Initializes a new instance of the <see cref="BPAParagraph3As" /> class.
    ''' </summary>
    ''' <param name="OrgId">The org id.</param>
    ''' <param name="OrgUnitId">The org unit id.</param>
    '''------------------------------------------------------------------------------
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      ' Passes the organization and organization unit ids straight to the base constructor without
      ' checking them.
      MyBase.New(OrgId, OrgUnitId)
    End Sub

    '''------------------------------------------------------------------------------
    ''' <summary>
    ''' Initializes a new instance of the <see cref="BPAParagraph3As" /> class.
    ''' </summary>
    ''' <param name="Name">The name.</param>
    ''' <param name="ParentObject">The parent object.</param>
    '''------------------------------------------------------------------------------
    Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
      ' A Name given here is kept, because InitializeClass only assigns the default name when Name
      ' has zero length.
      MyBase.New(Name, ParentObject)
    End Sub

    '''------------------------------------------------------------------------------
    ''' <summary>
    ''' Initializes a new instance of the <see cref="BPAParagraph3As" /> class.
    ''' </summary>
    ''' <param name="info">The info.</param>
    ''' <param name="context">The context.</param>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      ' Deserialization constructor; it passes the stored state to the base so that a serialized
      ' collection can be rebuilt with the same base handling as the other constructors.
      MyBase.New(info, context)
    End Sub
#End Region

#Region " InitializeClass Method "
    '''-----------------------------------------------------------------------------
    ''' <summary>
    ''' This method is called to initialize the class.
    ''' </summary>
    ''' <remarks></remarks>
    '''-----------------------------------------------------------------------------
    Protected Overrides Sub InitializeClass()
      ' A name set by a constructor takes precedence, and the default is used only for an empty
      ' name, so "Paragraphs" stays as it is but "" becomes BPAParagraph3As.
      If Me.Name.Length = 0 Then Me.Name = "BPAParagraph3As"
      Me.CALNENIXNamespace = NamespaceEnum.MiscellaneousInfo
      ' InitializeSchema uses this value as the schema name, so it has to be assigned before the
      ' schema is built.
      Me._ListInterface = GetType(CALNENIX.API.MiscellaneousInfo.IBPAParagraph3As)
      ' The concrete list type is not named here; it comes from the interface-to-type lookup in
      ' [Global].App, the same lookup that PropertyDescriptors uses for the item type.
      Me._ListType = [Global].App.GetAPITypeForInterface(Me._ListInterface)
      Me._ItemInterface = GetType(CALNENIX.API.MiscellaneousInfo.IBPAParagraph3A)
      Me._ItemType = [Global].App.GetAPITypeForInterface(Me._ItemInterface)
    End Sub

#End Region

#Region " Item(ByVal nIndex As Integer) Method "
    '''------------------------------------------------------------------------------
    ''' <summary>
    ''' Returns a reference to the <see cref="CALNENIX.API.MiscellaneousInfo.IBPAParagraph3A" /> 
    ''' object located at the specified index.
    ''' </summary>
    ''' <param name="nIndex">Zero-based index into the collection</param>
    ''' <returns>The <see cref="CALNENIX.API.MiscellaneousInfo.IBPAParagraph3A" /> 
    ''' object located at the specified index. If the index is out of range, then 
    ''' <b>Nothing</b> is returned.</returns>
    ''' <remarks>This method is equivalent to Vb.Net's default property syntax
    ''' "object.Item(nIndex)."</remarks>
    ''' <seealso cref="System.Collections.ObjectModel.Collection(Of T)" />
    '''------------------------------------------------------------------------------
    Public ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.MiscellaneousInfo.IBPAParagraph3A Implements CALNENIX.API.MiscellaneousInfo.IBPAParagraph3As.Item
      Get

        ' Checks the range against Items.Count so that a bad index gives Nothing rather than an
        ' exception. With three items, 0 to 2 return an item, and 3 or -1 return Nothing. And does
        ' not short-circuit, but evaluating both comparisons here has no side effects.
        If nIndex >= 0 And nIndex < Me.Items.Count Then
          ' The cast throws InvalidCastException if a stored item does not implement
          ' IBPAParagraph3A.
          Return CType(MyBase.Item(nIndex), CALNENIX.API.MiscellaneousInfo.IBPAParagraph3A)
        Else
          Return Nothing
        End If
      End Get
    End Property

#End Region


#Region " Fill Method "
    '''------------------------------------------------------------------------------
    ''' <summary>
    ''' Fills the collection with BPAParagraph3A objects
    ''' </summary>
    '''------------------------------------------------------------------------------
    Public Overridable Overloads Sub Fill(ByVal OrganizationId As String, ByVal SecondaryDescription As String, ByVal OrganizationUnitId As String, ByVal Publication As String, ByVal StatementDate As Date, ByVal IssueSeq As Long, ByVal PrimaryCodeDescription As String, ByVal IssueDate As Date, ByVal PrimaryDescription As String, ByVal SecondaryCodeDescription As String)
      ' Filter is state held by the collection, so it is reset first to make this call's ten
      ' entries the whole set of criteria for the load that follows.
      Filter.Reset()

      ' Filter keys use the schema property Names, not the column names such as ORG_ID. The
      ' entries follow key positions 1 to 10, not the parameter order: SecondaryDescription is the
      ' second parameter but is added last.
      Filter.Add("OrganizationId", OrganizationId)

      Filter.Add("OrganizationUnitId", OrganizationUnitId)

      Filter.Add("Publication", Publication)

      ' CStr on a Date uses the current culture's short date format, and it leaves out the time
      ' only when the value is exactly midnight, so the same date carrying a time gives a longer
      ' string.
      Filter.Add("StatementDate", CStr(StatementDate))

      ' The Long is passed as plain digits in text, so an IssueSeq of 42 becomes "42".
      Filter.Add("IssueSeq", CStr(IssueSeq))

      Filter.Add("PrimaryCodeDescription", PrimaryCodeDescription)

      Filter.Add("IssueDate", CStr(IssueDate))

      Filter.Add("PrimaryDescription", PrimaryDescription)

      Filter.Add("SecondaryCodeDescription", SecondaryCodeDescription)

      Filter.Add("SecondaryDescription", SecondaryDescription)

      ' The overload with no arguments then loads the collection using the criteria just placed in
      ' Filter.
      Fill()
    End Sub

#End Region

#Region " Add Method "
    '''------------------------------------------------------------------------------
    ''' <summary>
    ''' Adds a reference to the specified object to the collection.
    ''' </summary>
    ''' <param name="Item">The object to be added.</param>
    ''' <returns>The index of the item added.</returns>
    '''------------------------------------------------------------------------------
    Public Shadows Function Add(ByVal Item As CALNENIX.API.MiscellaneousInfo.IBPAParagraph3A) As Integer Implements CALNENIX.API.MiscellaneousInfo.IBPAParagraph3As.Add
      ' The returned index is derived from Count after the add, which assumes the base appends at
      ' the end. A collection holding two items returns 2 for the new one.
      MyBase.Add(Item)
      Return Me.Count - 1
    End Function
#End Region

#Region " AddNew Method "
    '''------------------------------------------------------------------------------
    ''' <summary>
    ''' Creates a new object in the collection
    ''' </summary>
    ''' <returns>A reference to the newly added object</returns>
    '''------------------------------------------------------------------------------
    Public Shadows Function AddNew() As CALNENIX.API.MiscellaneousInfo.IBPAParagraph3A Implements CALNENIX.API.MiscellaneousInfo.IBPAParagraph3As.AddNew
      ' The base result is assigned straight to the interface-typed local, so the created item
      ' must implement IBPAParagraph3A or the conversion fails.
      Dim Item As CALNENIX.API.MiscellaneousInfo.IBPAParagraph3A = MyBase.AddNew()

      Return Item
    End Function
#End Region

#Region " CreateNew Method "
    '''------------------------------------------------------------------------------
    ''' <summary>
    ''' Creates a new object that is a child of the current collection
    ''' </summary>
    ''' <returns>A reference to the newly created object</returns>
    ''' <remarks>This method is similar to the <see cref="IBPAParagraph3As.AddNew" /> method
    ''' but does not add the new object to the collection. Call the 
    ''' <see cref="IBPAParagraph3As.Add" /> 
    ''' method to add the object to the collection.</remarks>
    '''------------------------------------------------------------------------------
    Public Shadows Function CreateNew() As CALNENIX.API.MiscellaneousInfo.IBPAParagraph3A Implements CALNENIX.API.MiscellaneousInfo.IBPAParagraph3As.CreateNew
      ' The base creates the object but does not add it to the list, so the caller decides whether
      ' to pass it to Add later.
      Dim Item As CALNENIX.API.Core.IBusinessObject = MyBase.BaseCreateNew()

      ' Marks the object as new so that it is treated as an unsaved record. AddNew in this class
      ' does not set this flag itself.
      Item.IsNewObjectFlag = True

      Return CType(Item, CALNENIX.API.MiscellaneousInfo.IBPAParagraph3A)
    End Function
#End Region

#Region " Remove Method "
    '''-----------------------------------------------------------------------------
    ''' <summary>
    ''' Removes the specified object from the collection.
    ''' </summary>
    ''' <param name="Item">The object to be removed.</param>
    ''' <remarks></remarks>
    '''-----------------------------------------------------------------------------
    Public Shadows Sub Remove(ByVal Item As CALNENIX.API.MiscellaneousInfo.IBPAParagraph3A) Implements CALNENIX.API.MiscellaneousInfo.IBPAParagraph3As.Remove
      ' Removes the item through the base, which handles matching it against the stored items.
      MyBase.Remove(Item)
    End Sub

#End Region

#Region " InitializeSchema Method "
    '''------------------------------------------------------------------------------
    ''' <summary>
    ''' This method is called to initialize the schema, it can be 
    ''' overridden by the subclass.
    ''' </summary>
    ''' <remarks></remarks>
    '''------------------------------------------------------------------------------
    Protected Overrides Sub InitializeSchema()
      ' The schema is named after the list interface's full name, which depends on InitializeClass
      ' having already set _ListInterface.
      Dim p As ISchema = New CALNENIX.API.Core.Schema()

      p.Name = Me._ListInterface.FullName
      p.ItemCaption = "BPA Paragraph 3A"
      p.TableName = "BPA_PARAGRAPH_3A"
      ' Marks the source as a view rather than a table; the same BPA_PARAGRAPH_3A name is used as
      ' the table name.
      p.DatabaseObjectType = DatabaseObjectTypeEnum.View
      ' KeyPosition 1 to 10 across the first ten properties forms a composite key, and these are
      ' exactly the ten values that Fill filters on.
      Dim OrganizationId As StringValuePropertyInfo = New StringValuePropertyInfo

      With OrganizationId
        .Name = "OrganizationId"
        .ColumnName = "ORG_ID"
        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.Column
        .Caption = "Organization"
        .Description = "This value property displays the organization ID."
        .IsValueType = True
        .IsRequired = True
        .KeyPosition = 1
        ' Organization ids are at most 8 characters and are uppercased, and OrganizationUnitId
        ' below uses the same limits and the same ORG type reference.
        .MaxLength = 8
        .Capitalization = CapitalizationRuleEnum.Uppercase
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "ORG"
      End With

      p.Add(OrganizationId)


      Dim OrganizationUnitId As StringValuePropertyInfo = New StringValuePropertyInfo

      With OrganizationUnitId
        .Name = "OrganizationUnitId"
        .ColumnName = "ORG_UNIT_ID"
        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.Column
        .Caption = "Org Unit"
        .Description = "This value property displays the Org Unit ID."
        .IsValueType = True
        .IsRequired = True
        .KeyPosition = 2
        .MaxLength = 8
        .Capitalization = CapitalizationRuleEnum.Uppercase
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "ORG"
      End With

      p.Add(OrganizationUnitId)


      Dim Publication As StringValuePropertyInfo = New StringValuePropertyInfo

      With Publication
        .Name = "Publication"
        .ColumnName = "PUBLICATION"
        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.Column
        .Caption = "Publication"
        .Description = "This value property displays the publication."
        .IsValueType = True
        .IsRequired = True
        ' Publication allows 24 characters and has no capitalization rule, unlike the two
        ' organization keys.
        .KeyPosition = 3
        .MaxLength = 24
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "PRODUCT_CODE"
      End With

      p.Add(Publication)


      ' Date properties have no length or range settings; only their key position and whether they
      ' are required are set.
      Dim StatementDate As DateValuePropertyInfo = New DateValuePropertyInfo

      With StatementDate
        .Name = "StatementDate"
        .ColumnName = "STATEMENT_DATE"
        .Type = GetType(System.DateTime)
        .PropertyType = PropertyTypeEnum.Column
        .Caption = "Statement Date"
        .Description = "This value property displays the statement date."
        .IsValueType = True
        .IsRequired = True
        .KeyPosition = 4
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "datetime"
      End With

      p.Add(StatementDate)


      Dim IssueSeq As LongValuePropertyInfo = New LongValuePropertyInfo

      With IssueSeq
        .Name = "IssueSeq"
        .ColumnName = "ISSUE_SEQ"
        .Type = GetType(System.Int64)
        .PropertyType = PropertyTypeEnum.Column
        .Caption = "Issue Sequence"
        .Description = "This value property displays the issue sequence."
        .IsValueType = True
        .IsRequired = True
        .KeyPosition = 5
        ' Twelve nines on each side, which fits easily within Int64. JobId and ConcurrencyId use
        ' the same bounds under the NUMERIC_ID and CONCURRENCY_ID type references.
        .MinValue = -999999999999
        .MaxValue = 999999999999
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "NUMERIC_ID"
      End With

      p.Add(IssueSeq)


      Dim PrimaryCodeDescription As StringValuePropertyInfo = New StringValuePropertyInfo

      With PrimaryCodeDescription
        .Name = "PrimaryCodeDescription"
        .ColumnName = "PRIMARY_CODE_DESC"
        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.Column
        .Caption = "Primary Code"
        .Description = "This value property displays the primary code."
        .IsValueType = True
        .IsRequired = True
        .KeyPosition = 6
        ' PrimaryCodeDescription, PrimaryDescription, SecondaryCodeDescription and
        ' SecondaryDescription all share MaxLength 50 and the MEDIUM_DESCRIPTION type reference.
        .MaxLength = 50
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "MEDIUM_DESCRIPTION"
      End With

      p.Add(PrimaryCodeDescription)


      Dim IssueDate As DateValuePropertyInfo = New DateValuePropertyInfo

      With IssueDate
        .Name = "IssueDate"
        .ColumnName = "ISSUE_DATE"
        .Type = GetType(System.DateTime)
        .PropertyType = PropertyTypeEnum.Column
        .Caption = "Issue Date"
        .Description = "This value property displays the issue date."
        .IsValueType = True
        .IsRequired = True
        .KeyPosition = 7
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "datetime"
      End With

      p.Add(IssueDate)


      Dim PrimaryDescription As StringValuePropertyInfo = New StringValuePropertyInfo

      With PrimaryDescription
        .Name = "PrimaryDescription"
        .ColumnName = "PRIMARY_DESC"
        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.Column
        .Caption = "Primary Description"
        .Description = "This value property displays the primary description."
        .IsValueType = True
        .IsRequired = True
        .KeyPosition = 8
        .MaxLength = 50
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "MEDIUM_DESCRIPTION"
      End With

      p.Add(PrimaryDescription)


      Dim SecondaryCodeDescription As StringValuePropertyInfo = New StringValuePropertyInfo

      With SecondaryCodeDescription
        .Name = "SecondaryCodeDescription"
        .ColumnName = "SECONDARY_CODE_DESC"
        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.Column
        .Caption = "Secondary Code"
        .Description = "This value property displays the secondary code description."
        .IsValueType = True
        .IsRequired = True
        .KeyPosition = 9
        .MaxLength = 50
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "MEDIUM_DESCRIPTION"
      End With

      p.Add(SecondaryCodeDescription)


      Dim SecondaryDescription As StringValuePropertyInfo = New StringValuePropertyInfo

      With SecondaryDescription
        .Name = "SecondaryDescription"
        .ColumnName = "SECONDARY_DESC"
        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.Column
        .Caption = "Secondary Description"
        .Description = "This value property displays the secondary description."
        .IsValueType = True
        .IsRequired = True
        .KeyPosition = 10
        .MaxLength = 50
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "MEDIUM_DESCRIPTION"
      End With

      p.Add(SecondaryDescription)


      ' JobId is the first property without a KeyPosition, so it and everything after it are
      ' ordinary columns outside the key.
      Dim JobId As LongValuePropertyInfo = New LongValuePropertyInfo

      With JobId
        .Name = "JobId"
        .ColumnName = "JOB_ID"
        .Type = GetType(System.Int64)
        .PropertyType = PropertyTypeEnum.Column
        .Caption = "Job"
        .Description = "This value property displays the job ID."
        .IsValueType = True
        .IsRequired = True
        .MinValue = -999999999999
        .MaxValue = 999999999999
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "NUMERIC_ID"
      End With

      p.Add(JobId)


      Dim TotalQualified As DecimalValuePropertyInfo = New DecimalValuePropertyInfo

      With TotalQualified
        .Name = "TotalQualified"
        .ColumnName = "TOTAL_QUALIFIED"
        .Type = GetType(System.Decimal)
        .PropertyType = PropertyTypeEnum.Column
        .Caption = "Total Qualified"
        .Description = "This value property displays the total qualified."
        .IsValueType = True
        .IsRequired = True
        ' The count columns TotalQualified, QualifiedNonPaid and QualifiedPaid allow up to ten
        ' digits on either side of zero, so 9999999999 fits but 10000000000 does not.
        .MinValue = -9999999999D
        .MaxValue = 9999999999D
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "numeric"
      End With

      p.Add(TotalQualified)


      Dim PercentTotalQualified As DecimalValuePropertyInfo = New DecimalValuePropertyInfo

      With PercentTotalQualified
        .Name = "PercentTotalQualified"
        .ColumnName = "PERCENT_TOTAL_QUALIFIED"
        .Type = GetType(System.Decimal)
        .PropertyType = PropertyTypeEnum.Column
        .Caption = "Percent Total Qualified"
        .Description = "This value property displays the percent total qualified."
        .IsValueType = True
        .IsRequired = True
        ' The percentage range is ±999.999, so 45.5 or 100 fits, while 1000 is outside the range.
        .MinValue = -999.999D
        .MaxValue = 999.999D
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "PERCENTAGE"
      End With

      p.Add(PercentTotalQualified)


      Dim QualifiedNonPaid As DecimalValuePropertyInfo = New DecimalValuePropertyInfo

      With QualifiedNonPaid
        .Name = "QualifiedNonPaid"
        .ColumnName = "QUALIFIED_NON_PAID"
        .Type = GetType(System.Decimal)
        .PropertyType = PropertyTypeEnum.Column
        .Caption = "Qualified Non Paid"
        .Description = "This value property displays the qualified non-paid."
        .IsValueType = True
        .IsRequired = True
        .MinValue = -9999999999D
        .MaxValue = 9999999999D
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "numeric"
      End With

      p.Add(QualifiedNonPaid)


      Dim QualifiedPaid As DecimalValuePropertyInfo = New DecimalValuePropertyInfo

      With QualifiedPaid
        .Name = "QualifiedPaid"
        .ColumnName = "QUALIFIED_PAID"
        .Type = GetType(System.Decimal)
        .PropertyType = PropertyTypeEnum.Column
        .Caption = "Qualified Paid"
        .Description = "This value property displays the qualified paid."
        .IsValueType = True
        .IsRequired = True
        .MinValue = -9999999999D
        .MaxValue = 9999999999D
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "numeric"
      End With

      p.Add(QualifiedPaid)


      Dim AddedBy As StringValuePropertyInfo = New StringValuePropertyInfo

      With AddedBy
        .Name = "AddedBy"
        ' The column names ADDOPER, ADDDATE, MODOPER and MODDATE differ from the property names,
        ' so ColumnName carries the mapping between them.
        .ColumnName = "ADDOPER"
        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.Column
        .Caption = "Added by"
        .Description = "This value property displays the name of the person who added the record."
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 20
        ' Like the organization keys, the user id is uppercased and is limited to 20 characters,
        ' as is ChangedBy.
        .Capitalization = CapitalizationRuleEnum.Uppercase
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "USER_ID"
      End With

      p.Add(AddedBy)


      Dim AddedOn As DateValuePropertyInfo = New DateValuePropertyInfo

      With AddedOn
        .Name = "AddedOn"
        .ColumnName = "ADDDATE"
        .Type = GetType(System.DateTime)
        .PropertyType = PropertyTypeEnum.Column
        .Caption = "Added on"
        .Description = "This value property displays the date the record was added."
        .IsValueType = True
        .IsRequired = True
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "datetime"
      End With

      p.Add(AddedOn)


      Dim ChangedBy As StringValuePropertyInfo = New StringValuePropertyInfo

      With ChangedBy
        .Name = "ChangedBy"
        .ColumnName = "MODOPER"
        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.Column
        .Caption = "Modified by"
        .Description = "This value property displays the name of the person who last modified the record."
        ' ChangedBy and ChangedOn are the only two properties in this schema that are not marked
        ' IsRequired.
        .IsValueType = True
        .MaxLength = 20
        .Capitalization = CapitalizationRuleEnum.Uppercase
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "USER_ID"
      End With

      p.Add(ChangedBy)


      Dim ChangedOn As DateValuePropertyInfo = New DateValuePropertyInfo

      With ChangedOn
        .Name = "ChangedOn"
        .ColumnName = "MODDATE"
        .Type = GetType(System.DateTime)
        .PropertyType = PropertyTypeEnum.Column
        .Caption = "Modified on"
        .Description = "This value property displays the date the record was last modified."
        .IsValueType = True
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "datetime"
      End With

      p.Add(ChangedOn)


      Dim ConcurrencyId As LongValuePropertyInfo = New LongValuePropertyInfo

      With ConcurrencyId
        .Name = "ConcurrencyId"
        .ColumnName = "CONCURRENCY_ID"
        .Type = GetType(System.Int64)
        .PropertyType = PropertyTypeEnum.Column
        .Caption = "Concurrency ID"
        .Description = "This value property displays the concurrency ID."
        .IsValueType = True
        .IsRequired = True
        ' ConcurrencyId is the only property in this schema given a DefaultValue, and it starts at
        ' 0.
        .DefaultValue = 0
        .MinValue = -999999999999
        .MaxValue = 999999999999
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "CONCURRENCY_ID"
      End With

      p.Add(ConcurrencyId)

      ' The finished schema, holding all twenty properties, is registered only after the last
      ' property has been added.
      Me.Schemas.Add(p)
    End Sub

#End Region

#Region " PropertyDescriptors Method "
    '''-----------------------------------------------------------------------------
    ''' <summary>
    ''' Returns type information for the type of item contained by this collection.
    ''' </summary>
    ''' <remarks></remarks>
    '''-----------------------------------------------------------------------------
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
      ' Shared, so binding code can get the item properties without creating a collection.
      Dim m As System.Reflection.MethodInfo
      ' Resolves the item type through the same interface lookup that InitializeClass uses for
      ' _ItemType.
      Dim t As Type = [Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.MiscellaneousInfo.IBPAParagraph3A))

      ' Looks for a public static PropertyDescriptors method on the item type, including one
      ' inherited from a base class because of FlattenHierarchy.
      m = t.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.FlattenHierarchy Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.Static)
      If m Is Nothing Then
        ' When the item type has no such method, the standard TypeDescriptor reflection over the
        ' type's properties is used.
        Return TypeDescriptor.GetProperties(t)
      Else
        ' Invoked with no target because the method is static, and with no arguments; the result
        ' is then cast to PropertyDescriptorCollection.
        Return CType(m.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
      End If
    End Function


#End Region


  End Class
End Namespace
