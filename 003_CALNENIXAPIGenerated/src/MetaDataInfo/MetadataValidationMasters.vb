' Holds a typed list of metadata validation master records backed by the META_VALIDATION_MASTER
' table, keyed by validation code and submitted flag. InitializeClass looks up the concrete list
' and item types from their interfaces through Global.App. InitializeSchema then uses those to
' build the column, key and child-list description that the base collection works from.
' Fill(ValidationCode, SubmittedFlag) replaces the filter criteria and hands off to the base
' query. The typed Item, Add, AddNew, CreateNew and Remove members wrap the untyped base members
' and cast to IMetadataValidationMaster.
Imports CALNENIX.API.Core
Imports CALNENIX.API.MetaDataInfo
Imports CALNENIX.Enumerations


Namespace MetaDataInfo
    ''' <summary>
    ''' A collection of MetadataValidationMaster objects.
    ''' </summary>
    <Serializable()> _
    <System.ComponentModel.Description("A collection of MetadataValidationMaster objects.")> _
    <System.ComponentModel.ListBindable(True)> _
    <System.ComponentModel.Bindable(True)> _
    Public Class MetadataValidationMasters
        Inherits BusinessObjectCollection
        Implements IMetadataValidationMasters

#Region "  Constructors  "

        ''' <summary>
        ''' Builds an unscoped, unnamed collection; all setup is left to the base class.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Passes the organisation and organisation-unit identifiers to the base class, which
        ''' scopes the collection with them.
        ''' </summary>
        Public Sub New(
      ByVal OrgId As String, _
      ByVal OrgUnitId As String _
        )
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' Gives the collection a name and a parent business object; a non-empty name here survives
        ''' InitializeClass, which only fills in a default name.
        ''' </summary>
        Public Sub New(
      ByVal Name As String, _
      ByVal ParentObject As IBusinessObject _
        )
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' Deserialization constructor required by the Serializable pattern; it lets the base class
        ''' restore its state from the serialized data.
        ''' </summary>
        Public Sub New(
      ByVal info As System.Runtime.Serialization.SerializationInfo, _
      ByVal context As System.Runtime.Serialization.StreamingContext _
        )
            MyBase.New(info, context)
        End Sub

#End Region

#Region "  Implementation "

        Protected Overrides Sub InitializeClass()
            ' Only an empty name is replaced, so a name already supplied through a constructor is
            ' kept.
            If Me.Name.Length = 0 Then
                Me.Name = "MetadataValidationMasters"
            End If
            Me.CALNENIXNamespace = Global.CALNENIX.Enumerations.NamespaceEnum.MetaDataInfo
            ' NOTE: Do not modify the definition of list/item types below!
            Me._ListInterface = GetType(IMetadataValidationMasters)
            ' The concrete list type is resolved at run time from the interface, so whichever
            ' implementation Global.App maps to IMetadataValidationMasters is used.
            Me._ListType = [Global].App.GetAPITypeForInterface(Me._ListInterface)
            Me._ItemInterface = GetType(IMetadataValidationMaster)
            ' The item type is resolved the same way; AddNew and CreateNew cast their results to
            ' IMetadataValidationMaster, so the mapped type must implement it or those casts
            ' throw.
            Me._ItemType = [Global].App.GetAPITypeForInterface(Me._ItemInterface)
        End Sub

        ''' <summary>
        ''' Gets the  item at the specified position in the list.
        ''' </summary>
        Default Public Overloads ReadOnly Property Item( _
          ByVal nIndex As Integer _
         ) As IMetadataValidationMaster
            Get
                ' An out-of-range index returns Nothing instead of throwing; with three items,
                ' indexes -1 and 3 both give Nothing and 0 to 2 give items.
                If nIndex >= 0 And nIndex < Me.Items.Count Then
                    Return CType(MyBase.Item(nIndex), IMetadataValidationMaster)
                Else
                    Return Nothing
                End If
            End Get
        End Property

        ''' <summary>
        ''' Fills the list by querying the database.
        ''' </summary>
        Public Overridable Overloads Sub Fill( _
            ByVal ValidationCode As String, _
            ByVal SubmittedFlag As Boolean _
        )
            ' Clearing first means only these two criteria apply; without it, conditions from an
            ' earlier Fill would stay in the filter alongside the new ones.
            Me.Filter.Reset()
            Me.Filter.Add("ValidationCode", ValidationCode)
            ' The filter takes text, so the Boolean goes in as "True" or "False".
            Me.Filter.Add("SubmittedFlag", CStr(SubmittedFlag))
            ' The parameterless base Fill runs the query using the criteria just placed in Filter.
            Me.Fill()
        End Sub

        ''' <summary>
        ''' Adds an object to the collection.
        ''' </summary>
        Public Function Add( _
            ByVal Item As IMetadataValidationMaster) As Integer

            ' The base Add is called for its side effect only; its own return value is ignored.
            MyBase.Add(Item)
            ' Reporting Count - 1 as the new index relies on the base Add appending at the end;
            ' with two items already present, this returns 2.
            Return Me.Count - 1

        End Function

        ''' <summary>
        ''' Adds a new object to the collection.
        ''' </summary>
        Public Overloads Function AddNew() As IMetadataValidationMaster
            ' DirectCast throws InvalidCastException if the base creates an object that does not
            ' implement IMetadataValidationMaster.
            Return DirectCast(MyBase.AddNew(), IMetadataValidationMaster)
        End Function

        ''' <summary>
        ''' Creates a new object in the list.
        ''' </summary>
        Public Function CreateNew() As IMetadataValidationMaster
            ' Unlike AddNew, this goes through BaseCreateNew and then sets the new-object flag
            ' explicitly on the result.
            Dim oValue As IBusinessObject = MyBase.BaseCreateNew()
            ' Marks the object as new so that later base logic can tell it apart from a record
            ' loaded from the database.
            oValue.IsNewObjectFlag = True
            Return DirectCast(oValue, IMetadataValidationMaster)
        End Function

        ''' <summary>
        ''' Remove an item from the list.
        ''' </summary>
        Public Overloads Sub Remove(ByVal Item As IMetadataValidationMaster)
            ' A typed overload that leaves all removal behaviour to the base class.
            MyBase.Remove(Item)
        End Sub

        ''' <summary>
        ''' Builds one schema in which each property links a .NET property name to a column, type,
        ''' caption, limits and a TypeRef domain name. The two list properties describe child
        ''' collections instead of columns. Properties are entered in the order of the Add calls,
        ''' not the order of the declarations.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()
            Dim oAddedBy As StringValuePropertyInfo
            Dim oAddedOn As DateValuePropertyInfo
            Dim oChangedBy As StringValuePropertyInfo
            Dim oChangedOn As DateValuePropertyInfo
            Dim oConcurrencyId As LongValuePropertyInfo
            Dim oDisplays As ListPropertyInfo
            Dim oGeneratedSql As StringValuePropertyInfo
            Dim oSchema As ISchema
            ' The schema is named after the list interface, so InitializeClass must already have
            ' set _ListInterface or this line fails.
            oSchema = New Schema()
            oSchema.Name = _ListInterface.FullName
            oSchema.ItemCaption = "Metadata Validation Master"
            oSchema.TableName = "META_VALIDATION_MASTER"
            oSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table
            Dim oQuerys As ListPropertyInfo
            Dim oRangeHigh As DecimalValuePropertyInfo
            Dim oRangeLow As DecimalValuePropertyInfo
            Dim oSubmittedFlag As BooleanValuePropertyInfo
            Dim oTableViewName As StringValuePropertyInfo
            Dim oValidationCode As CodePropertyInfo
            Dim oValidationDescription As StringValuePropertyInfo = New StringValuePropertyInfo
            Dim oValidationTypeCode As CodePropertyInfo

            With oValidationDescription
                .Name = "ValidationDescription"
                .ColumnName = "VALIDATION_DESCR"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Description"
                .Description = "This value property displays the validation description."
                .IsValueType = True
                ' Description is required and limited to 255 characters; the table and view name
                ' is optional and limited to 30.
                .IsRequired = True
                .MaxLength = 255
                .AccessModifier = AccessModifiers.AllAccess
                .TypeRef = "LONG_DESCRIPTION"
            End With
            oSchema.Add(oValidationDescription)

            oTableViewName = New StringValuePropertyInfo
            With oTableViewName
                .Name = "TableViewName"
                .ColumnName = "TABLE_VIEW_NAME"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "View Name"
                .Description = "This value property displays the name of the table view."
                .IsValueType = True
                .MaxLength = 30
                .AccessModifier = AccessModifiers.AllAccess
                .TypeRef = "TABLE_VIEW_NAME"
            End With
            oSchema.Add(oTableViewName)

            oGeneratedSql = New StringValuePropertyInfo
            With oGeneratedSql
                .Name = "GeneratedSql"
                .ColumnName = "GENERATED_SQL"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Generated SQL"
                .Description = "This value property diisplays the generated SQL script."
                .IsValueType = True
                ' Generated SQL text is capped at 2000 characters.
                .MaxLength = 2000
                .AccessModifier = AccessModifiers.AllAccess
                .TypeRef = "COMMENTS_LONG"
            End With
            oSchema.Add(oGeneratedSql)

            oRangeLow = New DecimalValuePropertyInfo
            With oRangeLow
                .Name = "RangeLow"
                .ColumnName = "RANGE_LOW"
                .Type = GetType(Decimal)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Range Low"
                .Description = "This value property displays the range low."
                .IsValueType = True
                ' The bounds allow ten integer digits and two decimals, so the largest value is
                ' 9999999999.99 and the smallest is its negative.
                .MinValue = -9999999999.99D
                .MaxValue = 9999999999.99D
                .AccessModifier = AccessModifiers.AllAccess
                .TypeRef = "PRICE"
            End With
            oSchema.Add(oRangeLow)

            ' RangeHigh uses the same bounds as RangeLow; nothing in this schema requires RangeLow
            ' to be no greater than RangeHigh.
            oRangeHigh = New DecimalValuePropertyInfo
            With oRangeHigh
                .Name = "RangeHigh"
                .ColumnName = "RANGE_HIGH"
                .Type = GetType(Decimal)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Range High"
                .Description = "This value property displays the range high."
                .IsValueType = True
                .MinValue = -9999999999.99D
                .MaxValue = 9999999999.99D
                .AccessModifier = AccessModifiers.AllAccess
                .TypeRef = "PRICE"
            End With
            oSchema.Add(oRangeHigh)

            oAddedBy = New StringValuePropertyInfo
            With oAddedBy
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Added by"
                .Description = "This value property displays the name of the person who created the record."
                .IsValueType = True
                ' The creator is required but the modifier is not, so a record that has never been
                ' changed can have an empty ChangedBy.
                .IsRequired = True
                .MaxLength = 20
                ' User IDs are held in upper case and are at most 20 characters, the same rule
                ' that ChangedBy applies.
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.AllAccess
                .TypeRef = "USER_ID"
            End With
            oSchema.Add(oAddedBy)

            oAddedOn = New DateValuePropertyInfo
            With oAddedOn
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                ' The added and changed dates carry no required flag, unlike AddedBy.
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Added on"
                .Description = "This value property displays the date the record was created."
                .IsValueType = True
                .AccessModifier = AccessModifiers.AllAccess
                .TypeRef = "datetime"
            End With
            oSchema.Add(oAddedOn)

            oChangedBy = New StringValuePropertyInfo
            With oChangedBy
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Modified by"
                .Description = "This value property displays the name of the person who last modified the record."
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.AllAccess
                .TypeRef = "USER_ID"
            End With
            oSchema.Add(oChangedBy)

            oChangedOn = New DateValuePropertyInfo
            With oChangedOn
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Modified on"
                .Description = "This value property displays the date the record was last modified."
                .IsValueType = True
                .AccessModifier = AccessModifiers.AllAccess
                .TypeRef = "datetime"
            End With
            oSchema.Add(oChangedOn)

            oConcurrencyId = New LongValuePropertyInfo
            With oConcurrencyId
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Concurrency ID"
                .Description = "This value property displays the concurrency ID."
                .IsValueType = True
                ' The concurrency value is limited to the range 0 through 999999999999, which is
                ' twelve digits.
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.AllAccess
                .TypeRef = "CONCURRENCY_ID"
            End With
            oSchema.Add(oConcurrencyId)

            oSubmittedFlag = New BooleanValuePropertyInfo
            With oSubmittedFlag
                .Name = "SubmittedFlag"
                .ColumnName = "SUBMITTED_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Submitted"
                .Description = "This value property allows for the setting of the Submitted flag."
                .IsValueType = True
                ' KeyPosition 2 combines with ValidationCode at position 1 to form the composite
                ' key, the same two columns that Fill filters on.
                .KeyPosition = 2
                ' New records start with the submitted flag cleared.
                .DefaultValue = False
                .AccessModifier = AccessModifiers.AllAccess
                .TypeRef = "YES_NO"
            End With
            oSchema.Add(oSubmittedFlag)

            oValidationCode = New CodePropertyInfo
            With oValidationCode
                .Name = "ValidationCode"
                .ColumnName = "VALIDATION_CODE"
                .IsValueType = True
                ' A code property holds an AppCode instead of plain text; its allowed values are
                ' narrowed by the Subsystem and Type parameters added below.
                .PropertyType = PropertyTypeEnum.Code
                .Type = GetType(AppCode)
                .Caption = "Validation Method"
                .Description = "Validation Method"
                ' ValidationCode is the first key column, and both child lists join to it.
                .KeyPosition = 1
                .IsRequired = True
                .AccessModifier = AccessModifiers.AllAccess
                .Parameters.Add(New CodeParameter("Subsystem", "META", False))
                .Parameters.Add(New CodeParameter("Type", "VALIDATION", False))
            End With
            oSchema.Add(oValidationCode)

            oValidationTypeCode = New CodePropertyInfo
            With oValidationTypeCode
                .Name = "ValidationTypeCode"
                .ColumnName = "VALIDATION_TYPE_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.Code
                .Type = GetType(AppCode)
                .Caption = "Validation Type"
                .Description = "Validation Type"
                .IsRequired = True
                .AccessModifier = AccessModifiers.AllAccess
                .Parameters.Add(New CodeParameter("Subsystem", "META", False))
                ' Uses the same subsystem as ValidationCode but a different code type, so the two
                ' fields draw on separate sets of codes.
                .Parameters.Add(New CodeParameter("Type", "VALIDATION_TYPE", False))
            End With
            oSchema.Add(oValidationTypeCode)

            ' A list property has no ColumnName; it describes the child collection of validation
            ' displays that is reached through the relationship below.
            oDisplays = New ListPropertyInfo
            With oDisplays
                .Name = "Displays"
                .Type = GetType(IMetadataValidationDisplays)
                .PropertyType = PropertyTypeEnum.List
                .Caption = ""
                .Description = "This list property shows the different displays."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(IMetadataValidationDisplays)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                ' Joins the parent's ValidationCode to the child's ValidationCode, with values
                ' flowing from parent to child, so the children take the master's code.
                .Relationship.Add(New RelationshipPair("ValidationCode", "ValidationCode", True, ValuePropogationFlags.ParentToChild))
                .Relationship.RelationshipType = RelationshipTypeEnum.ParentChild
                .AccessModifier = AccessModifiers.AllAccess
            End With
            oSchema.Add(oDisplays)

            ' Describes the child query collection the same way as Displays, joined on the same
            ' ValidationCode pair.
            oQuerys = New ListPropertyInfo
            With oQuerys
                .Name = "Querys"
                .Type = GetType(IMetadataValidationQuerys)
                .PropertyType = PropertyTypeEnum.List
                .Caption = ""
                .Description = "This list property displays the different queries."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(IMetadataValidationQuerys)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New RelationshipPair("ValidationCode", "ValidationCode", True, ValuePropogationFlags.ParentToChild))
                .Relationship.RelationshipType = RelationshipTypeEnum.ParentChild
                .AccessModifier = AccessModifiers.AllAccess
            End With
            oSchema.Add(oQuerys)

            ' The schema is registered only after every property has been added, so the base never
            ' sees a partly built schema.
            Me.Schemas.Add(oSchema)

        End Sub

        ''' <summary>
        ''' Shadows hides any shared PropertyDescriptors on the base class. The method asks the
        ''' concrete item type for its descriptors, not the list type. FlattenHierarchy lets the
        ''' lookup find a public static PropertyDescriptors that the item type inherits.
        ''' </summary>
        Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            Dim oMethod As System.Reflection.MethodInfo
            Dim oType As Type = [Global].App.GetAPITypeForInterface(GetType(IMetadataValidationMaster))
            oMethod = oType.GetMethod(
                "PropertyDescriptors",
                Reflection.BindingFlags.Public Or
                        Reflection.BindingFlags.Static Or
                        Reflection.BindingFlags.FlattenHierarchy
            )
            If oMethod Is Nothing Then
                ' If the item type has no such method, the descriptors come from standard
                ' reflection over the item type's properties.
                Return System.ComponentModel.TypeDescriptor.GetProperties(oType)
            Else
                ' The method is static and takes no arguments, so it is invoked with no instance
                ' and no argument array; DirectCast throws if it returns some other type.
                Return DirectCast(oMethod.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
            End If
        End Function

#End Region

    End Class
End Namespace
