' Defines a typed collection of BPA Paragraph 5 business objects on top of
' BusinessObjectCollection. InitializeClass sets the collection's default name and namespace, and
' the list and item types, which it looks up from their interfaces through App. InitializeSchema
' reads _ListInterface, so it depends on InitializeClass having run first. It registers a schema
' that maps each item property to a column of BPA_PARAGRAPH_5, with its key position, length,
' range and required rules. Fill narrows the shared Filter to the five key properties before
' calling the base Fill, and the shadowing members cast base results to the item interface.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Namespace MiscellaneousInfo
  <Serializable()> _
  <System.ComponentModel.Bindable(True)> _
  <System.ComponentModel.ListBindable(True)> _
  <System.ComponentModel.Description("A collection of BPA Paragraph 5 objects")> _
  Public Class BPAParagraph5S
    Inherits BusinessObjectCollection
    Implements CALNENIX.API.MiscellaneousInfo.IBPAParagraph5S

    ''' <summary>
    ''' Each constructor passes its arguments straight to the matching base constructor and adds no
    ''' state of its own.
    ''' </summary>
    Public Sub New()
      MyBase.New()
      Return
    End Sub

    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
      Return
    End Sub

    ''' <summary>
    ''' Takes a name and a parent business object; InitializeClass keeps this name, because it only
    ''' applies its default when Name is empty.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
      MyBase.New(Name, ParentObject)
      Return
    End Sub

#Region "Serialization"

    ''' <summary>
    ''' Deserialization constructor: lets the serialization infrastructure rebuild the collection
    ''' from stored data through the base class.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
      Return
    End Sub
#End Region

    Protected Overrides Sub InitializeClass()
      ' A name that is already set is kept; "BPAParagraph5S" is used only when Name has zero
      ' length.
      If Me.Name.Length = 0 Then Me.Name = "BPAParagraph5S"
      Me.CALNENIXNamespace = Enumerations.NamespaceEnum.MiscellaneousInfo
      Me._ListInterface = GetType(CALNENIX.API.MiscellaneousInfo.IBPAParagraph5S)
      ' The concrete list type is not named here; it is whatever App maps to the list interface,
      ' and the item type is resolved the same way below.
      Me._ListType = App.GetAPITypeForInterface(Me._ListInterface)
      Me._ItemInterface = GetType(CALNENIX.API.MiscellaneousInfo.IBPAParagraph5)
      Me._ItemType = App.GetAPITypeForInterface(Me._ItemInterface)
      Return
    End Sub

    Default Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.MiscellaneousInfo.IBPAParagraph5 Implements CALNENIX.API.MiscellaneousInfo.IBPAParagraph5S.Item
      Get
        ' Out-of-range indexes return Nothing instead of throwing. For example, with three items,
        ' indexes 3 and -1 both give Nothing. Both comparisons are always evaluated, but neither
        ' can fail.
        If nIndex >= 0 And nIndex < Me.Items.Count Then
          Return CType(MyBase.Item(nIndex), CALNENIX.API.MiscellaneousInfo.IBPAParagraph5)
        Else
          Return Nothing
        End If
      End Get
    End Property

    Public Overridable Overloads Sub Fill(ByVal OrganizationId As String, ByVal OrganizationUnitId As String, ByVal Publication As String, ByVal StatementDate As Date, ByVal RowNumber As Decimal) Implements CALNENIX.API.MiscellaneousInfo.IBPAParagraph5S.Fill
      ' Reset clears any earlier criteria so they don't combine with these; the filter keys are
      ' the schema's property names, not its column names.
      Me.Filter.Reset()
      Me.Filter.Add("OrganizationId", OrganizationId)
      Me.Filter.Add("OrganizationUnitId", OrganizationUnitId)
      Me.Filter.Add("Publication", Publication)
      ' CStr formats the date and the decimal with the current culture, so StatementDate's text
      ' depends on the thread culture. A RowNumber of 5D becomes "5".
      Me.Filter.Add("StatementDate", CStr(StatementDate))
      Me.Filter.Add("RowNumber", CStr(RowNumber))
      ' The parameterless base Fill does the actual load, using the criteria just placed in
      ' Filter.
      Me.Fill()
      Return
    End Sub

    Public Shadows Function Add(ByVal Item As CALNENIX.API.MiscellaneousInfo.IBPAParagraph5) As Integer Implements CALNENIX.API.MiscellaneousInfo.IBPAParagraph5S.Add
      ' The returned index assumes the item went to the end of the list: adding to a two-item
      ' collection returns 2.
      MyBase.Add(Item)
      Return MyBase.Count - 1
    End Function

    Public Shadows Function AddNew() As CALNENIX.API.MiscellaneousInfo.IBPAParagraph5 Implements CALNENIX.API.MiscellaneousInfo.IBPAParagraph5S.AddNew
      ' The cast fails with an InvalidCastException if the base creates an object that doesn't
      ' implement the item interface.
      Return CType(MyBase.AddNew, CALNENIX.API.MiscellaneousInfo.IBPAParagraph5)
    End Function

    ''' <summary>
    ''' Creates a new instance of a BPA Paragraph 5 object and adds it to the collection. 
    ''' </summary>
    ''' <remarks>Unlike AddNew, CreateNew does not raise any events before or after the object is added to the list. 
    ''' Therefore CreateNew should generally be used only when importing records.</remarks>
    Public Shadows Function CreateNew() As CALNENIX.API.MiscellaneousInfo.IBPAParagraph5 Implements CALNENIX.API.MiscellaneousInfo.IBPAParagraph5S.CreateNew
      Dim item As CALNENIX.API.Core.IBusinessObject

      item = MyBase.BaseCreateNew
      ' The new-object flag is set explicitly on the result of BaseCreateNew before the object is
      ' handed back.
      item.IsNewObjectFlag = True
      Return CType(item, CALNENIX.API.MiscellaneousInfo.IBPAParagraph5)
    End Function

    ''' <summary>
    ''' Shadows the base Remove only to take the item interface type; the removal itself is left to
    ''' the base.
    ''' </summary>
    Public Shadows Sub Remove(ByVal Item As CALNENIX.API.MiscellaneousInfo.IBPAParagraph5) Implements CALNENIX.API.MiscellaneousInfo.IBPAParagraph5S.Remove
      MyBase.Remove(Item)
      Return
    End Sub

    Protected Overrides Sub InitializeSchema()
      Dim sch As ISchema

      sch = New Schema
      ' The schema is keyed by the list interface's full name, which is only available once
      ' InitializeClass has set _ListInterface.
      sch.Name = Me._ListInterface.FullName
      sch.ItemCaption = "BPA Paragraph 5"
      sch.TableName = "BPA_PARAGRAPH_5"
      sch.DatabaseObjectType = DatabaseObjectTypeEnum.Table
      With sch.PropertyInfoList
        '----- Begin Property Info for OrganizationId
        Dim piOrganizationId As New StringValuePropertyInfo()
        ' KeyPosition 1 to 5 across OrganizationId, OrganizationUnitId, Publication, StatementDate
        ' and RowNumber gives the order of the composite key. These are the same five values that
        ' Fill filters on.
        With piOrganizationId
          .Name = "OrganizationId"
          .ColumnName = "ORG_ID"
          .Type = GetType(String)
          .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
          .Caption = "Organization"
          .Description = "This value property displays the organization ID."
          .IsValueType = True
          .IsRequired = True
          .KeyPosition = 1
          .MaxLength = 8
          ' Uppercase capitalization applies to both organization fields; each is limited to 8
          ' characters.
          .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
          .AccessModifier = Enumerations.AccessModifiers.Internal
          .TypeRef = "ORG"
        End With
        .Add(piOrganizationId)
        ' Dropping the local reference after Add leaves the property info held only by the
        ' schema's list. The same pattern follows every property below.
        piOrganizationId = Nothing
        '----- End Property Info for OrganizationId


        '----- Begin Property Info for OrganizationUnitId
        Dim piOrganizationUnitId As New StringValuePropertyInfo()
        With piOrganizationUnitId
          .Name = "OrganizationUnitId"
          .ColumnName = "ORG_UNIT_ID"
          .Type = GetType(String)
          .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
          .Caption = "Org Unit"
          .Description = "This value property displays the Org Unit ID."
          .IsValueType = True
          .IsRequired = True
          .KeyPosition = 2
          .MaxLength = 8
          .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
          .AccessModifier = Enumerations.AccessModifiers.Internal
          .TypeRef = "ORG"
        End With
        .Add(piOrganizationUnitId)
        piOrganizationUnitId = Nothing
        '----- End Property Info for OrganizationUnitId

        '----- Begin Property Info for Publication
        Dim piPublication As New StringValuePropertyInfo()
        ' Publication has no Capitalization setting, unlike the organization fields, and allows up
        ' to 24 characters.
        With piPublication
          .Name = "Publication"
          .ColumnName = "PUBLICATION"
          .Type = GetType(String)
          .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
          .Caption = "Publication"
          .Description = "This value property displays the publication."
          .IsValueType = True
          .IsRequired = True
          .KeyPosition = 3
          .MaxLength = 24
          .AccessModifier = Enumerations.AccessModifiers.Internal
          .TypeRef = "PRODUCT_CODE"
        End With
        .Add(piPublication)
        piPublication = Nothing
        '----- End Property Info for Publication

        '----- Begin Property Info for StatementDate
        Dim piStatementDate As New DateValuePropertyInfo()
        ' Date properties set no MaxLength or range; only the required flag and the key position
        ' constrain this one.
        With piStatementDate
          .Name = "StatementDate"
          .ColumnName = "STATEMENT_DATE"
          .Type = GetType(Date)
          .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
          .Caption = "Statement Date"
          .Description = "This value property displays the statement date."
          .IsValueType = True
          .IsRequired = True
          .KeyPosition = 4 
          .AccessModifier = Enumerations.AccessModifiers.Internal
          .TypeRef = "datetime"
        End With
        .Add(piStatementDate)
        piStatementDate = Nothing
        '----- End Property Info for StatementDate

        '----- Begin Property Info for RowNumber
        Dim piRowNumber As New DecimalValuePropertyInfo()
        With piRowNumber
          .Name = "RowNumber"
          .ColumnName = "ROW_NO"
          .Type = GetType(Decimal)
          .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
          .Caption = "Row Number"
          .Description = "This value property displays the row number."
          .IsValueType = True
          .IsRequired = True
          .KeyPosition = 5
          ' The range allows up to ten integer digits either way, so 9999999999 is accepted and
          ' 10000000000 is not.
          .MinValue = -9999999999D
          .MaxValue = 9999999999D
          .AccessModifier = Enumerations.AccessModifiers.Internal
          .TypeRef = "numeric"
        End With
        .Add(piRowNumber)
        piRowNumber = Nothing
        '----- End Property Info for RowNumber


        '----- Begin Property Info for PriceDescription
        Dim piPriceDescription As New StringValuePropertyInfo()
        ' PriceDescription is the first property without a KeyPosition: it is required but not
        ' part of the key.
        With piPriceDescription
          .Name = "PriceDescription"
          .ColumnName = "PRICE_DESCRIPTION"
          .Type = GetType(String)
          .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
          .Caption = "Price"
          .Description = "This value property displays the price."
          .IsValueType = True
          .IsRequired = True
          .MaxLength = 50
          .AccessModifier = Enumerations.AccessModifiers.Internal
          .TypeRef = "MEDIUM_DESCRIPTION"
        End With
        .Add(piPriceDescription)
        piPriceDescription = Nothing
        '----- End Property Info for PriceDescription

        '----- Begin Property Info for Total
        Dim piTotal As New DecimalValuePropertyInfo()
        With piTotal
          .Name = "Total"
          .ColumnName = "TOTAL"
          .Type = GetType(Decimal)
          .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
          .Caption = "Total"
          .Description = "This value property displays the total."
          .IsValueType = True
          .IsRequired = True
          ' Total uses the same ten-digit range as RowNumber.
          .MinValue = -9999999999D
          .MaxValue = 9999999999D
          .AccessModifier = Enumerations.AccessModifiers.Internal
          .TypeRef = "numeric"
        End With
        .Add(piTotal)
        piTotal = Nothing
        '----- End Property Info for Total

        '----- Begin Property Info for Percentage
        Dim piPercentage As New DecimalValuePropertyInfo()
        With piPercentage
          .Name = "Percentage"
          .ColumnName = "PERCENTAGE"
          .Type = GetType(Decimal)
          .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
          .Caption = "Percent"
          .Description = "This value property displays the percentage."
          .IsValueType = True
          .IsRequired = True
          ' Percentage allows three integer and three decimal digits: 999.999 is the largest value
          ' and -999.999 the smallest.
          .MinValue = -999.999D
          .MaxValue = 999.999D
          .AccessModifier = Enumerations.AccessModifiers.Internal
          .TypeRef = "PERCENTAGE"
        End With
        .Add(piPercentage)
        piPercentage = Nothing
        '----- End Property Info for Percentage

        '----- Begin Property Info for JobId
        Dim piJobId As New LongValuePropertyInfo()
        With piJobId
          .Name = "JobId"
          .ColumnName = "JOB_ID"
          .Type = GetType(Long)
          .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
          .Caption = "Job"
          .Description = "This value property displays the job ID."
          .IsValueType = True
          .IsRequired = True
          ' JobId's range allows up to twelve digits, so 999999999999 is the largest accepted
          ' value.
          .MinValue = -999999999999
          .MaxValue = 999999999999
          .AccessModifier = Enumerations.AccessModifiers.Internal
          .TypeRef = "NUMERIC_ID"
        End With
        .Add(piJobId)
        piJobId = Nothing
        '----- End Property Info for JobId


      '----- Begin Property Info for AddedBy
        Dim piAddedBy As New StringValuePropertyInfo()
        ' AddedBy is required and uppercased, with at most 20 characters.
        With piAddedBy
          .Name = "AddedBy"
          .ColumnName = "ADDOPER"
          .Type = GetType(String)
          .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
          .Caption = "Added by"
          .Description = "This value property displays the name of the person who added the record."
          .IsValueType = True
          .IsRequired = True
          .MaxLength = 20
          .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
          .AccessModifier = Enumerations.AccessModifiers.Internal
          .TypeRef = "USER_ID"
        End With
        .Add(piAddedBy)
        piAddedBy = Nothing
        '----- End Property Info for AddedBy


        '----- Begin Property Info for AddedOn
        Dim piAddedOn As New DateValuePropertyInfo()
        With piAddedOn
          .Name = "AddedOn"
          .ColumnName = "ADDDATE"
          .Type = GetType(Date)
          .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
          .Caption = "Added on"
          .Description = "This value property  displays the date the record was added."
          .IsValueType = True
          .IsRequired = True
          .AccessModifier = Enumerations.AccessModifiers.Internal
          .TypeRef = "datetime"
        End With
        .Add(piAddedOn)
        piAddedOn = Nothing
        '----- End Property Info for AddedOn

        '----- Begin Property Info for ChangedBy
        Dim piChangedBy As New StringValuePropertyInfo()
        ' Unlike AddedBy, ChangedBy does not set IsRequired, and neither does ChangedOn below.
        With piChangedBy
          .Name = "ChangedBy"
          .ColumnName = "MODOPER"
          .Type = GetType(String)
          .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
          .Caption = "Modified by"
          .Description = "This value property displays the name of the person who last modified the record."
          .IsValueType = True
          .MaxLength = 20
          .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
          .AccessModifier = Enumerations.AccessModifiers.Internal
          .TypeRef = "USER_ID"
        End With
        .Add(piChangedBy)
        piChangedBy = Nothing
        '----- End Property Info for ChangedBy


        '----- Begin Property Info for ChangedOn
        Dim piChangedOn As New DateValuePropertyInfo()
        With piChangedOn
          .Name = "ChangedOn"
          .ColumnName = "MODDATE"
          .Type = GetType(Date)
          .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
          .Caption = "Modified on"
          .Description = "This value property displays the date the record was added."
          .IsValueType = True
          .AccessModifier = Enumerations.AccessModifiers.Internal
          .TypeRef = "datetime"
        End With
        .Add(piChangedOn)
        piChangedOn = Nothing
        '----- End Property Info for ChangedOn

        '----- Begin Property Info for ConcurrencyId
        Dim piConcurrencyId As New LongValuePropertyInfo()
        With piConcurrencyId
          .Name = "ConcurrencyId"
          .ColumnName = "CONCURRENCY_ID"
          .Type = GetType(Long)
          .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
          .Caption = "Concurrency ID"
          .Description = "This value property displays the concurrency ID."
          .IsValueType = True
          .IsRequired = True
          ' ConcurrencyId is the only property here that has a DefaultValue, so a new object
          ' starts at 0.
          .DefaultValue = 0
          .MinValue = -999999999999
          .MaxValue = 999999999999
          .AccessModifier = Enumerations.AccessModifiers.Internal
          .TypeRef = "CONCURRENCY_ID"
        End With
        .Add(piConcurrencyId)
        piConcurrencyId = Nothing
        '----- End Property Info for ConcurrencyId


      End With
      ' Only after this Add does the finished schema become part of the collection's Schemas.
      Me.Schemas.Add(sch)

      sch = Nothing
      Return
    End Sub
    ''' <summary>
    ''' Shared, so callers can get item property descriptors without a collection instance.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

      Dim myType As Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.MiscellaneousInfo.IBPAParagraph5))
      ' FlattenHierarchy lets a public static PropertyDescriptors method inherited by the item
      ' type be found too. Reflection's GetMethod throws an AmbiguousMatchException if more than
      ' one overload matches the name.
      Dim mi As System.Reflection.MethodInfo = myType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.FlattenHierarchy)

      If mi Is Nothing Then
        ' With no such method, the item type's properties are described through the component
        ' model instead.
        Return System.ComponentModel.TypeDescriptor.GetProperties(myType)
      Else
        ' The first Nothing passes no target because the method is static; the second passes no
        ' arguments, so the method found must take no parameters.
        Return CType(mi.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
      End If
    End Function
  End Class
End Namespace
