' Defines a typed, bindable collection of award nominee recognition business objects on top of
' BusinessObjectCollection, together with the schema that maps each item's properties to columns
' of the AWD_NOMINEE_RECOGNITION table. InitializeClass records the list and item interfaces and
' resolves their concrete types through App.GetAPITypeForInterface. InitializeSchema names its
' schema from _ListInterface, so class initialization has to run first. Most public members cast
' between IAwardNomineeRecognition and IBusinessObject and delegate to the base collection.
' Fill(id) narrows the shared Filter to one recognition id before loading, and the Shared
' PropertyDescriptors lets the resolved item type supply its own descriptors.
Imports System.ComponentModel
Imports System.Reflection
Imports CALNENIX.API.AwardInfo
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace AwardInfo
    ''' <summary>
    ''' The attributes mark the collection as serializable and usable for list and data binding; the
    ''' Description text is metadata for designers and reflection and is not read by code in this
    ''' class.
    ''' </summary>
    <Description("A collection of Award Nominee Recognition objects")>
    <Serializable()>
    <ListBindable(True)>
    <Bindable(True)>
    Public Class AwardNomineeRecognitions
        Inherits BusinessObjectCollection
        Implements IAwardNomineeRecognitions

#Region "Constructors"
        ''' <summary>
        ''' Create a non root level Award Nominee Recognitions collection
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub New()
            ' Passes no organization ids or parent to the base constructor, and all further setup
            ' is left to the base class and the overrides below.
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Create a root level Award Nominee Recognitions collection
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            ' OrgId and OrgUnitId are forwarded unchanged, with no length check or capitalization
            ' here, even though the schema limits both columns to 8 upper-case characters.
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' Create a non root level Award Nominee Recognitions collection with the specified object as the parent
        ''' </summary>
        ''' <param name="ParentObject">The parent object for this collection</param>
        ''' <remarks></remarks>
        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            ' Name and ParentObject go straight to the base; InitializeClass only replaces Name
            ' when its length is zero, so a non-empty name is not overwritten by the default.
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' Has the constructor signature .NET uses to rebuild ISerializable objects; it restores
        ''' nothing itself and defers all state to the base.
        ''' </summary>
        Public Sub New(ByVal info As Runtime.Serialization.SerializationInfo, ByVal context As Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        ''' <summary>
        ''' Sets the identity and type information the rest of the class depends on;
        ''' InitializeSchema reads _ListInterface.FullName, so this must have run before the schema
        ''' is built.
        ''' </summary>
        Protected Overrides Sub InitializeClass()
            '----- Set the name of this object; used to name the node in the windows treeview ------
            ' This is overridable
            If Name.Length = 0 Then
                ' The default applies only when Name is empty, so a name supplied by a caller
                ' takes precedence.
                Name = "AwardNomineeRecognitions"
            End If
            CALNENIXNamespace = NamespaceEnum.AwardInfo

            '----- Set the Interface used for the list and its Item type
            _ListInterface = GetType(IAwardNomineeRecognitions)

            '----- Set Type information -------------------------------------------------
            _ListType = App.GetAPITypeForInterface(_ListInterface)

            '----- Set the Interface used for Item type
            _ItemInterface = GetType(IAwardNomineeRecognition)

            '----- Set Type information -------------------------------------------------
            _ItemType = App.GetAPITypeForInterface(_ItemInterface)

        End Sub


#End Region
        ''' <summary>
        ''' Shadows the base indexer so callers get IAwardNomineeRecognition directly. Out-of-range
        ''' indexes return Nothing instead of throwing: with three items, indexes 0 to 2 return an
        ''' item and -1 or 3 return Nothing, so callers must check the result.
        ''' </summary>
        Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As IAwardNomineeRecognition Implements IAwardNomineeRecognitions.Item
            Get
                'Return the IBusinessObject item cast to a IAwardNomineeRecognition object
                If (nIndex >= 0) And (nIndex < Me.Items.Count) Then
                    ' CType throws InvalidCastException if the stored object does not implement
                    ' IAwardNomineeRecognition.
                    Return CType(MyBase.Item(nIndex), IAwardNomineeRecognition)
                End If
                Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' Overridable, so a derived class can change how a single-recognition load is filtered.
        ''' </summary>
        Public Overridable Overloads Sub Fill(ByVal AwardNomineeRecognitionId As Long)
            ' Filter.Reset runs first so that only the id condition added below is in place when
            ' Fill runs.
            Filter.Reset()

            ' The property name must match the Name registered in InitializeSchema, which is the
            ' schema's only property with a KeyPosition, so the two strings have to stay in step.
            Filter.Add("AwardNomineeRecognitionId", AwardNomineeRecognitionId)
            ' Calls the inherited parameterless Fill only after the filter is set, so the order of
            ' these three lines matters.
            Me.Fill()
        End Sub

        ''' <summary>
        ''' Add an AwardNomineeRecognition object to this Award Nominee Recognitions collection
        ''' </summary>
        ''' <param name="Item">The recognition to be added</param>
        ''' <remarks></remarks>
        Public Overloads Function Add(ByVal Item As IAwardNomineeRecognition) As Integer Implements IAwardNomineeRecognitions.Add
            ' The item is cast to IBusinessObject because that is what the base Add takes; an
            ' object that does not implement it makes CType throw.
            MyBase.Add(CType(Item, IBusinessObject))
            ' Returns Count minus one after the add: a collection holding two items has Count 3
            ' afterwards, so 2 is returned. This equals the new item's position only if the base
            ' appends at the end.
            Add = Count - 1
        End Function
        ''' <summary>
        ''' Create a new item and add it to the collection
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overloads Function AddNew() As IAwardNomineeRecognition Implements IAwardNomineeRecognitions.AddNew
            ' Creation and insertion are left to the base AddNew; this overload only casts the
            ' result to the item interface.
            Return CType(MyBase.AddNew(), IAwardNomineeRecognition)
        End Function

        ''' <summary>
        ''' Create empty IAwardNomineeRecognition object that does not belong to the collection.
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function CreateNew() As IAwardNomineeRecognition Implements IAwardNomineeRecognitions.CreateNew
            Dim obj As IBusinessObject
            ' The object from BaseCreateNew is cast to IBusinessObject only to reach
            ' IsNewObjectFlag; nothing here puts it into the collection's items.
            obj = CType(BaseCreateNew(), IBusinessObject)
            ' The flag is set explicitly here, and a caller who wants the object in the list must
            ' still pass it to Add.
            obj.IsNewObjectFlag = True
            Return CType(obj, IAwardNomineeRecognition)
        End Function

        ''' <summary>
        ''' Remove the referenced object from this collection
        ''' </summary>
        ''' <param name="Item"></param>
        ''' <remarks></remarks>
        Public Overloads Sub Remove(ByVal Item As IAwardNomineeRecognition) Implements IAwardNomineeRecognitions.Remove
            ' Removal uses the same cast as Add; what happens for an item not in the list is
            ' decided by the base Remove.
            MyBase.Remove(CType(Item, IBusinessObject))
        End Sub

        ''' <summary>
        ''' Builds the single schema for the items: one table mapping, one property info per data
        ''' element, code and relationship, and finally registration. Properties are added in this
        ''' listed order, while PropertySequenceNumber gives the first seven their own ordering.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()

            Dim AwardNomineeRecognitionsSchema As ISchema = New Schema()
            ' Named from the list interface's full name, which InitializeClass must already have
            ' set.
            AwardNomineeRecognitionsSchema.Name = _ListInterface.FullName
            AwardNomineeRecognitionsSchema.ItemCaption = "Award Nominee Recognition"
            AwardNomineeRecognitionsSchema.TableName = "AWD_NOMINEE_RECOGNITION"
            AwardNomineeRecognitionsSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

            Dim AwardNomineeRecognitionIdInfo As New LongValuePropertyInfo()
            With AwardNomineeRecognitionIdInfo
                .Name = "AwardNomineeRecognitionId"
                .ColumnName = "AWD_NOMINEE_RECOGNITION_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Award Nominee Recognition Id"
                .Description = "Award Nominee Recognition Id"
                .IsValueType = True
                ' The key is flagged as auto-numbered, generated upfront and required, and it is
                ' read-only on update, the same rule that AwardRecognitionId carries below.
                .IsAutoNumbered = True
                .IsNumberGeneratedUpfront = True
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                ' KeyPosition 1 is set on this property only, so the key is this single column,
                ' the one Fill(id) filters on.
                .KeyPosition = 1
                .PropertySequenceNumber = 1
                .AccessModifier = AccessModifiers.PublicAccess
                .TypeRef = "NUMERIC_ID"
            End With
            CType(AwardNomineeRecognitionsSchema, IPropertyInfoList).Add(AwardNomineeRecognitionIdInfo)

            Dim OrganizationIdInfo As New StringValuePropertyInfo()
            With OrganizationIdInfo
                .Name = "OrganizationId"
                .ColumnName = "ORG_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Organization Id"
                .Description = "Organization Id"
                .IsValueType = True
                .IsRequired = True
                .PropertySequenceNumber = 2
                ' The organization id is limited to 8 characters and upper-cased; the organization
                ' unit below uses identical rules and the same ORG type reference.
                .MaxLength = 8
                .Capitalization = CapitalizationRuleEnum.UpperCase
                .AccessModifier = AccessModifiers.PublicAccess
                .TypeRef = "ORG"
            End With
            CType(AwardNomineeRecognitionsSchema, IPropertyInfoList).Add(OrganizationIdInfo)

            Dim OrganizationUnitIdInfo As New StringValuePropertyInfo()
            With OrganizationUnitIdInfo
                .Name = "OrganizationUnitId"
                .ColumnName = "ORG_UNIT_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Organization Unit Id"
                .Description = "Organization Unit Id"
                .IsValueType = True
                .IsRequired = True
                .PropertySequenceNumber = 3
                .MaxLength = 8
                .Capitalization = CapitalizationRuleEnum.UpperCase
                .AccessModifier = AccessModifiers.PublicAccess
                .TypeRef = "ORG"
            End With
            CType(AwardNomineeRecognitionsSchema, IPropertyInfoList).Add(OrganizationUnitIdInfo)

            Dim AwardRecognitionIdInfo As New LongValuePropertyInfo()
            With AwardRecognitionIdInfo
                .Name = "AwardRecognitionId"
                .ColumnName = "AWARD_RECOGNITION_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Award Recognition Id"
                .Description = "Award Recognition Id"
                .IsValueType = True
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                ' AwardRecognitionId gets sequence 6 although it is added before AwardId (4) and
                ' AwardNomineeId (5), so insertion order and sequence order differ here.
                .PropertySequenceNumber = 6
                .MinValue = 0
                ' 999999999999 is above Integer.MaxValue, so only a Long-typed property holds this
                ' range; MinValue 0 excludes negatives, and the same bounds repeat for AwardId and
                ' AwardNomineeId.
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.PublicAccess
                .TypeRef = "NUMERIC_ID"
            End With
            CType(AwardNomineeRecognitionsSchema, IPropertyInfoList).Add(AwardRecognitionIdInfo)

            Dim AwardIdInfo As New LongValuePropertyInfo()
            With AwardIdInfo
                .Name = "AwardId"
                .ColumnName = "AWARD_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Award Id"
                .Description = "Award Id"
                .IsValueType = True
                .IsRequired = True
                .PropertySequenceNumber = 4
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.PublicAccess
                .TypeRef = "NUMERIC_ID"
            End With
            CType(AwardNomineeRecognitionsSchema, IPropertyInfoList).Add(AwardIdInfo)

            Dim AwardNomineeIdInfo As New LongValuePropertyInfo()
            With AwardNomineeIdInfo
                .Name = "AwardNomineeId"
                .ColumnName = "AWARD_NOMINEE_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Award Nominee Id"
                .Description = "Award Nominee Id"
                .IsValueType = True
                .IsRequired = True
                .PropertySequenceNumber = 5
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.PublicAccess
                .TypeRef = "NUMERIC_ID"
            End With
            CType(AwardNomineeRecognitionsSchema, IPropertyInfoList).Add(AwardNomineeIdInfo)

            Dim MasterCustomerIdInfo As New StringValuePropertyInfo()
            With MasterCustomerIdInfo
                .Name = "MasterCustomerId"
                .ColumnName = "MASTER_CUSTOMER_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Master Customer Id"
                .Description = "Nominee Master Customer Id"
                .IsValueType = True
                .IsRequired = True
                ' MaxLength is read from the runtime parameter CustomerIDLength when the schema is
                ' built, and CInt throws if that value cannot convert to Integer; the padding
                ' settings describe left filling with '0' and no prefix.
                .MaxLength = CInt(App.ApplicationRuntimeParameters.CustomerIDLength)
                .Capitalization = CapitalizationRuleEnum.UpperCase
                .PaddingDirection = StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = AccessModifiers.PublicAccess
                .TypeRef = "CUSTOMER_ID"
            End With
            CType(AwardNomineeRecognitionsSchema, IPropertyInfoList).Add(MasterCustomerIdInfo)

            Dim SubCustomerIdInfo As New IntegerValuePropertyInfo()
            With SubCustomerIdInfo
                .Name = "SubCustomerId"
                .ColumnName = "SUB_CUSTOMER_ID"
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Sub Customer Id"
                .Description = "Nominee Sub Customer Id"
                .IsValueType = True
                .IsRequired = True
                ' SubCustomerId defaults to 0 within 0 to 999 and, together with MasterCustomerId,
                ' forms the two-part match for the CustomerInfo relationship below.
                .DefaultValue = 0
                .MinValue = 0
                .MaxValue = 999
                .AccessModifier = AccessModifiers.PublicAccess
                .TypeRef = "SUB_SEQUENCE"
            End With
            CType(AwardNomineeRecognitionsSchema, IPropertyInfoList).Add(SubCustomerIdInfo)

            Dim AwardWinnerNumberInfo As New IntegerValuePropertyInfo()
            With AwardWinnerNumberInfo
                .Name = "AwardWinnerNumber"
                .ColumnName = "AWARD_WINNER_NO"
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Award Winner Number"
                .Description = "More than one award winner can win an award item. This is the sequence number of this award winner."
                .IsValueType = True
                ' Unlike the id properties around it, AwardWinnerNumber is not marked required; it
                ' defaults to 0 within 0 to 999.
                .DefaultValue = 0
                .MinValue = 0
                .MaxValue = 999
                .AccessModifier = AccessModifiers.PublicAccess
                .TypeRef = "SORT_ORDER"
            End With
            CType(AwardNomineeRecognitionsSchema, IPropertyInfoList).Add(AwardWinnerNumberInfo)

            Dim AwardDateInfo As New DateValuePropertyInfo()
            With AwardDateInfo
                .Name = "AwardDate"
                .ColumnName = "AWARD_DATE"
                .Type = GetType(System.DateTime)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Award Date"
                .Description = "The date of the award"
                .IsValueType = True
                .IsRequired = True
                .AccessModifier = AccessModifiers.PublicAccess
                .TypeRef = "datetime"
            End With
            CType(AwardNomineeRecognitionsSchema, IPropertyInfoList).Add(AwardDateInfo)

            Dim CommentsInfo As New StringValuePropertyInfo()
            With CommentsInfo
                .Name = "Comments"
                .ColumnName = "COMMENTS"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Comments"
                .Description = "Optional field that stores comments about the award winner"
                .IsValueType = True
                .MaxLength = 255
                .AccessModifier = AccessModifiers.PublicAccess
                .TypeRef = "LONG_DESCRIPTION"
            End With
            CType(AwardNomineeRecognitionsSchema, IPropertyInfoList).Add(CommentsInfo)

            Dim AddedByInfo As New StringValuePropertyInfo()
            With AddedByInfo
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Added By"
                .Description = "Added By"
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.UpperCase
                .AccessModifier = AccessModifiers.PublicAccess
                .TypeRef = "USER_ID"
            End With
            CType(AwardNomineeRecognitionsSchema, IPropertyInfoList).Add(AddedByInfo)

            Dim AddedOnInfo As New DateValuePropertyInfo()
            With AddedOnInfo
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(System.DateTime)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Added On"
                .Description = "Added On"
                .IsValueType = True
                .IsRequired = True
                ' DateTime.Today.Date is evaluated when InitializeSchema runs, so the default is
                ' the date on which the schema was built, not the date each item is created.
                .DefaultValue = System.DateTime.Today.Date
                .AccessModifier = AccessModifiers.PublicAccess
                .TypeRef = "datetime"
            End With
            CType(AwardNomineeRecognitionsSchema, IPropertyInfoList).Add(AddedOnInfo)

            Dim ChangedByInfo As New StringValuePropertyInfo()
            With ChangedByInfo
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Changed By"
                .Description = "Changed By"
                .IsValueType = True
                ' ChangedBy and ChangedOn, unlike AddedBy and AddedOn, are not marked required, so
                ' they may be left empty.
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.UpperCase
                .AccessModifier = AccessModifiers.PublicAccess
                .TypeRef = "USER_ID"
            End With
            CType(AwardNomineeRecognitionsSchema, IPropertyInfoList).Add(ChangedByInfo)

            Dim ChangedOnInfo As New DateValuePropertyInfo()
            With ChangedOnInfo
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(System.DateTime)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Changed On"
                .Description = "Changed On"
                .IsValueType = True
                .AccessModifier = AccessModifiers.PublicAccess
                .TypeRef = "datetime"
            End With
            CType(AwardNomineeRecognitionsSchema, IPropertyInfoList).Add(ChangedOnInfo)

            Dim ConcurrencyIdInfo As New LongValuePropertyInfo()
            With ConcurrencyIdInfo
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Concurrency Id"
                .Description = "Concurrency Id"
                .IsValueType = True
                .IsRequired = True
                ' Required with a default of 0, so a new item starts with a concurrency value of 0
                ' rather than none.
                .DefaultValue = 0
                .AccessModifier = AccessModifiers.PublicAccess
                .TypeRef = "CONCURRENCY_ID"
            End With
            CType(AwardNomineeRecognitionsSchema, IPropertyInfoList).Add(ConcurrencyIdInfo)

            ' RecognitionLevelCode is a Code property typed by AwardNomineeRecognitionLevel rather
            ' than a plain value, is offered for advanced search, and shares the caption "Award
            ' Level" with the AwardLevel string property further down.
            Dim RecognitionLevelCodeInfo As New CodePropertyInfo()
            With RecognitionLevelCodeInfo
                .Name = "RecognitionLevelCode"
                .ColumnName = "RECOGNITION_LEVEL_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.Code
                .Type = GetType(CALNENIX.API.Core.AwardNomineeRecognitionLevel)
                .Caption = "Award Level"
                .Description = ""
                .PropertySequenceNumber = 7
                .IsRequired = True
                .IsAvailableforAdvancedSearch = True
                .AccessModifier = AccessModifiers.PublicAccess
                ' Adds one code parameter built from AWARD_ID, the same column that AwardId maps
                ' to.
                .Parameters.Add(New CodeParameter("AWARD_ID", "AWARD_ID", True))
            End With
            CType(AwardNomineeRecognitionsSchema, IPropertyInfoList).Add(RecognitionLevelCodeInfo)

            '----------- Define the relationship ------------
            Dim CustomerInfoList As New ListPropertyInfo()
            ' The four relationships below share one pattern: an optional single target (MinOccurs
            ' 0, MaxOccurs 1), found through a target collection interface, matched on same-named
            ' properties, with Construction as the type. CustomerInfo is the only one matched on
            ' two pairs.
            With CustomerInfoList
                .Name = "CustomerInfo"
                .Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
                .PropertyType = PropertyTypeEnum.ListInterface
                .Caption = "CustomerInfo"
                .Description = ""
                .IsValueType = False
                ' The customer types come from the CustomerInfo namespace, so they are written
                ' with full names rather than through this file's imports.
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                ' Each pair names a source and a target property, identical in every pair here,
                ' and every pair in this schema uses SetToSourcePropertyValue as its propagation
                ' flag.
                .Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.SetToSourcePropertyValue))
                .Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.SetToSourcePropertyValue))
                .Relationship.RelationshipType = RelationshipTypeEnum.Construction
                .AccessModifier = AccessModifiers.PublicAccess
            End With
            CType(AwardNomineeRecognitionsSchema, IPropertyInfoList).Add(CustomerInfoList)

            Dim AwardProgramInfoList As New ListPropertyInfo()
            With AwardProgramInfoList
                .Name = "AwardProgramInfo"
                .Type = GetType(IAwardProgram)
                .PropertyType = PropertyTypeEnum.ListInterface
                .Caption = "AwardProgramInfo"
                .Description = ""
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(IAwardPrograms)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                ' AwardProgramInfo is matched on AwardId alone.
                .Relationship.Add(New RelationshipPair("AwardId", "AwardId", True, ValuePropogationFlags.SetToSourcePropertyValue))
                .Relationship.RelationshipType = RelationshipTypeEnum.Construction
                .AccessModifier = AccessModifiers.PublicAccess
            End With
            CType(AwardNomineeRecognitionsSchema, IPropertyInfoList).Add(AwardProgramInfoList)

            Dim AwardNomineeInfoList As New ListPropertyInfo()
            With AwardNomineeInfoList
                .Name = "AwardNomineeInfo"
                .Type = GetType(IAwardNominee)
                .PropertyType = PropertyTypeEnum.ListInterface
                .Caption = "Award Nominee Info"
                .Description = ""
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(IAwardNominees)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                ' AwardNomineeInfo is matched on AwardNomineeId alone.
                .Relationship.Add(New RelationshipPair("AwardNomineeId", "AwardNomineeId", True, ValuePropogationFlags.SetToSourcePropertyValue))
                .Relationship.RelationshipType = RelationshipTypeEnum.Construction
                .AccessModifier = AccessModifiers.PublicAccess
            End With
            CType(AwardNomineeRecognitionsSchema, IPropertyInfoList).Add(AwardNomineeInfoList)

            ' create Award Program Recognition list property info
            Dim AwardProgramRecognitionInfoList As New ListPropertyInfo()
            With AwardProgramRecognitionInfoList
                .Name = "AwardProgramRecognitionInfo"
                .Type = GetType(IAwardProgramRecognition)
                .PropertyType = PropertyTypeEnum.ListInterface
                .Caption = "AwardProgramRecognitionInfo"
                .Description = ""
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(IAwardProgramRecognitions)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                ' AwardProgramRecognitionInfo is matched on AwardRecognitionId, the id that is
                ' read-only on update.
                .Relationship.Add(New RelationshipPair("AwardRecognitionId", "AwardRecognitionId", True, ValuePropogationFlags.SetToSourcePropertyValue))
                .Relationship.RelationshipType = RelationshipTypeEnum.Construction
                .AccessModifier = AccessModifiers.PublicAccess
            End With
            CType(AwardNomineeRecognitionsSchema, IPropertyInfoList).Add(AwardProgramRecognitionInfoList)

            ' SortOrder, AwardLevel, AwardWinnerName and AwardAmount have no ColumnName, unlike
            ' every data element and code above, so this schema maps none of them to a table
            ' column.
            Dim SortOrderInfo As New IntegerValuePropertyInfo()
            With SortOrderInfo
                .Name = "SortOrder"
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "SortOrder"
                .Description = ""
                .IsValueType = True
                .AccessModifier = AccessModifiers.PublicAccess
                .DefaultValue = 0
            End With
            CType(AwardNomineeRecognitionsSchema, IPropertyInfoList).Add(SortOrderInfo)

            Dim AwardLevelInfo As New StringValuePropertyInfo()
            With AwardLevelInfo
                .Name = "AwardLevel"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Award Level"
                .Description = "Award Level"
                .IsValueType = True
                .AccessModifier = AccessModifiers.PublicAccess
            End With
            CType(AwardNomineeRecognitionsSchema, IPropertyInfoList).Add(AwardLevelInfo)

            Dim AwardWinnerNameInfo As New StringValuePropertyInfo()
            With AwardWinnerNameInfo
                .Name = "AwardWinnerName"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Award Winner"
                .Description = "Award Winner Name"
                .IsValueType = True
                .AccessModifier = AccessModifiers.PublicAccess
            End With
            CType(AwardNomineeRecognitionsSchema, IPropertyInfoList).Add(AwardWinnerNameInfo)

            ' AwardAmount is a Decimal defaulting to 0; no range or length limit is set on it or
            ' on the two strings before it.
            Dim AwardAmountInfo As New DecimalValuePropertyInfo()
            With AwardAmountInfo
                .Name = "AwardAmount"
                .Type = GetType(System.Decimal)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Award Amount"
                .Description = "Award Amount"
                .IsValueType = True
                .AccessModifier = AccessModifiers.PublicAccess
                .DefaultValue = 0
            End With
            CType(AwardNomineeRecognitionsSchema, IPropertyInfoList).Add(AwardAmountInfo)

            ' Registration happens only after every property info has been added, so the schema is
            ' complete when it enters Schemas.
            Schemas.Add(AwardNomineeRecognitionsSchema)
        End Sub

        ''' <summary>
        ''' Being Shared, it supplies descriptors without an instance: it resolves the concrete item
        ''' type for IAwardNomineeRecognition and prefers that type's own shared PropertyDescriptors
        ''' over the TypeDescriptor result.
        ''' </summary>
        Public Overloads Shared Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection
            ' Attempt to find a shared method PropertyDescriptors on the Object collection. If it and the APICustomization doesn't override it then return
            ' the TypeDescriptor.GetProperties
            Dim Type As System.Type
            Dim MyMethodInfo As MethodInfo

            ' Get the type
            Type = App.GetAPITypeForInterface(GetType(IAwardNomineeRecognition))

            ' Public static methods are searched, including inherited ones through
            ' FlattenHierarchy, so a PropertyDescriptors declared on a base of the resolved type
            ' also counts.
            MyMethodInfo = Type.GetMethod("PropertyDescriptors", BindingFlags.Static Or BindingFlags.Public Or BindingFlags.FlattenHierarchy)
            If MyMethodInfo Is Nothing Then
                ' With no such method, the component model's standard property list for the
                ' resolved type is returned.
                Return TypeDescriptor.GetProperties(Type)
            Else
                ' Invoked with a Nothing target, as a static method allows, and with no arguments;
                ' the cast throws if the method returns something other than a
                ' PropertyDescriptorCollection.
                Return CType(MyMethodInfo.Invoke(Nothing, CType(Nothing, Object())), PropertyDescriptorCollection)
            End If
        End Function
    End Class
End Namespace
