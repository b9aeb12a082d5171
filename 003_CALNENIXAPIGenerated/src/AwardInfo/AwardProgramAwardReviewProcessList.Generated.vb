' Provides a typed collection of award program review-process records on top of
' BusinessObjectCollection. InitializeClass maps the list and item interfaces to their runtime
' types through [Global].App and stores them in fields. InitializeSchema reads one of those fields
' when it builds the table schema, so InitializeClass has to run first. The typed Item, Add,
' AddNew, CreateNew and Remove members cast between the item interface and IBusinessObject and
' pass the work to the base collection. Fill by id replaces the filter with a single key condition
' before filling, and the shared PropertyDescriptors method gets its descriptors from the resolved
' item type.
Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports System.Reflection
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace AwardInfo

''' <summary>
''' Serializable goes with the SerializationInfo constructor further down, and the ListBindable and
''' Bindable attributes let data-binding designers treat this class as a bindable list.
''' </summary>
<Serializable()> _
<System.ComponentModel.ListBindable(True)> _
<System.ComponentModel.Bindable(True)> _
<System.ComponentModel.Description("A collection of Award Program Award Review Process objects")> _
Public Class AwardProgramAwardReviewProcessList
       Inherits BusinessObjectCollection
    Implements API.AwardInfo.IAwardProgramAwardReviewProcessList
    
    ' Constructors 
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Hands the organization and organization unit identifiers straight to the base collection,
    ''' which decides how they scope the list.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Deserialization constructor. It follows the SerializationInfo/StreamingContext pattern and
    ''' passes the stored state to the base collection.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub
    
    ''' <summary>
    ''' Sets up the class identity that the rest of this class reads. InitializeSchema uses
    ''' _ListInterface.FullName as the schema name, so these fields must be filled before the schema
    ''' is built.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
        ' Supplies the default name only when Name is empty, so a name that is already set is
        ' kept.
        If Me.Name.Length = 0 Then Me.Name = "AwardProgramAwardReviewProcessList"
        Me.CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.AwardInfo
        ' Each interface is stored before its runtime type is looked up, because every
        ' GetAPITypeForInterface call takes the interface field assigned just before it.
        _ListInterface = GetType(API.AwardInfo.IAwardProgramAwardReviewProcessList) 
        _ListType = [Global].App.GetAPITypeForInterface(_ListInterface)
        _ItemInterface = GetType(API.AwardInfo.IAwardProgramAwardReviewProcess)
        _ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)
        
    End Sub
    
    
    
    ' class methods  
    Default Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As API.AwardInfo.IAwardProgramAwardReviewProcess _
                                                Implements API.AwardInfo.IAwardProgramAwardReviewProcessList.Item
        
        Get
            ' Out-of-range indexes return Nothing instead of throwing. With three items, indexes 0
            ' to 2 return an item, while 3 or -1 return Nothing.
            If nIndex >= 0 And nIndex < Me.Items.Count Then
                ' DirectCast throws InvalidCastException if the stored object does not implement
                ' the item interface.
                Return DirectCast(MyBase.Item(nIndex), API.AwardInfo.IAwardProgramAwardReviewProcess)
            Else
                Return Nothing
            End If
        End Get
    End Property
    
    ''' <summary>
    ''' Loads the rows for one review-process id. Resetting first drops any earlier conditions, so
    ''' Filter holds only this id when the parameterless Fill overload runs. CStr turns an id of 42
    ''' into the text "42".
    ''' </summary>
    Overridable Overloads Sub Fill(ByVal AwardProgramAwardReviewProcessId as Int64)
        Filter.Reset
        Filter.Add("AwardProgramAwardReviewProcessId", CStr(AwardProgramAwardReviewProcessId))
        Me.Fill
    End Sub
    
    ''' <summary>
    ''' Returns the new item's position, taken as Count - 1 after the add. For example, a list that
    ''' held two items returns 2, which assumes the base collection appends at the end.
    ''' </summary>
    Public Overloads Function Add(ByVal Item As API.AwardInfo.IAwardProgramAwardReviewProcess) _
             As Integer Implements API.AwardInfo.IAwardProgramAwardReviewProcessList.Add
        
        MyBase.Add(DirectCast(Item, IBusinessObject))
        Return Me.Count - 1
    End Function
    
    ' Add a new instance to a list 
    Public Shadows Function AddNew() _
                    As API.AwardInfo.IAwardProgramAwardReviewProcess _
                    Implements API.AwardInfo.IAwardProgramAwardReviewProcessList.AddNew
        
        ' Shadows the base AddNew so callers get the item interface directly. The object itself
        ' still comes from the base implementation.
        Return (DirectCast(MyBase.AddNew, API.AwardInfo.IAwardProgramAwardReviewProcess))
    End Function
    
    ''' <summary>
    ''' Unlike AddNew, nothing in this method adds the created object to the collection. It only
    ''' builds the object through BaseCreateNew and marks it as new before returning it.
    ''' </summary>
    Public Function CreateNew() As API.AwardInfo.IAwardProgramAwardReviewProcess Implements API.AwardInfo.IAwardProgramAwardReviewProcessList.CreateNew
        Dim tmpItem As IBusinessObject = MyBase.BaseCreateNew
        tmpItem.IsNewObjectFlag = True
        Return DirectCast(tmpItem, API.AwardInfo.IAwardProgramAwardReviewProcess)
        
    End Function
    
    Public Overloads Sub Remove(ByVal Item As API.AwardInfo.IAwardProgramAwardReviewProcess) _
           Implements API.AwardInfo.IAwardProgramAwardReviewProcessList.Remove
        
        ' Casts back to IBusinessObject so the base removal logic handles the item.
        MyBase.Remove(DirectCast(Item, IBusinessObject))
    End Sub

    ''' <summary>
    ''' Builds the single schema for this list, one property-info object per column, code, list or
    ''' object property. Properties are added in the order written here, and the finished schema is
    ''' registered only at the end.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
        ' Setup Schema Info 
        Dim lpi As LongValuePropertyInfo
        Dim spi As StringValuePropertyInfo
        Dim ipi As IntegerValuePropertyInfo
        Dim dpi As DateValuePropertyInfo
        Dim bpi As BooleanValuePropertyInfo
        Dim objSchema As ISchema
        objSchema = New Schema
        ' The schema is named after the list interface, so _ListInterface must already be set by
        ' InitializeClass. If it is not, FullName is read from Nothing and fails.
        objSchema.Name = _ListInterface.FullName
        objSchema.ItemCaption = "Award Program Award Review Process"
        objSchema.TableName = "AWD_PROGRAM_AWARD_REVIEW_PROCESS"
        objSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table
        
        ' key properties
        lpi = New LongValuePropertyInfo
        ' The only property in this schema with a KeyPosition. It is auto-numbered with the number
        ' generated up front, required, and read-only on update, so an existing row keeps its key.
        With lpi
            .Name = "AwardProgramAwardReviewProcessId"
            .ColumnName = "AWD_PROGRAM_AWARD_REVIEW_PROCESS_ID"
            .Type = GetType(Int64)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
            .Caption = "Award Program Award Review Process Id"
            .Description = "Award Program Award Review Process Id"
            .IsValueType = True
            .IsAutoNumbered = True
            .IsNumberGeneratedUpfront = True
            .IsRequired = True
            .IsReadOnly.OnUpdate = True
            .KeyPosition = 1
            .AccessModifier = AccessModifiers.FriendOrProtected
            .TypeRef = "NUMERIC_ID"
            .IsAvailableforAdvancedSearch = True
            
        End With
        objSchema.Add(lpi)

        ' OrganizationId and OrganizationUnitId below share the same rules: required, at most 8
        ' characters, uppercased, and both use TypeRef ORG.
        spi = New StringValuePropertyInfo
        With spi
            .Name = "OrganizationId"
            .ColumnName = "ORG_ID"
            .Type = GetType(String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
            .Caption = "Organization Id"
            .Description = "Organization Id"
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 8
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.FriendOrProtected
            .TypeRef = "ORG"
            .IsAvailableforAdvancedSearch = True
            
        End With
        objSchema.Add(spi)

        spi = New StringValuePropertyInfo
        With spi
            .Name = "OrganizationUnitId"
            .ColumnName = "ORG_UNIT_ID"
            .Type = GetType(String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
            .Caption = "Organization Unit Id"
            .Description = "Organization Unit Id"
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 8
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.FriendOrProtected
            .TypeRef = "ORG"
            .IsAvailableforAdvancedSearch = True
            
        End With
        objSchema.Add(spi)

        ' AwardId is required and read-only on update. It is also the join field for the AwardInfo
        ' association and one of the fields matched for the child lists.
        lpi = New LongValuePropertyInfo
        With lpi
            .Name = "AwardId"
            .ColumnName = "AWARD_ID"
            .Type = GetType(Int64)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
            .Caption = "Award Id"
            .Description = "Award Id"
            .IsValueType = True
            .IsRequired = True
            .IsReadOnly.OnUpdate = True
            .AccessModifier = AccessModifiers.FriendOrProtected
            .TypeRef = "NUMERIC_ID"
            .IsAvailableforAdvancedSearch = True
            
        End With
        objSchema.Add(lpi)

        ' Sort order is required, defaults to 0 and is limited to 0 through 99999.
        ipi = New IntegerValuePropertyInfo
        With ipi
            .Name = "SortOrder"
            .ColumnName = "SORT_ORDER"
            .Type = GetType(Integer)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
            .Caption = "Sort Order"
            .Description = "Sort Order"
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 0
            .MinValue = 0
            .MaxValue = 99999
            .AccessModifier = AccessModifiers.FriendOrProtected
            .TypeRef = "SORT_ORDER"
            .IsAvailableforAdvancedSearch = True
            
        End With
        objSchema.Add(ipi)

        ' BeginDate is required. EndDate, below, is not, so a stage can be open-ended.
        dpi = New DateValuePropertyInfo
        With dpi
            .Name = "BeginDate"
            .ColumnName = "BEGIN_DATE"
            .Type = GetType(DateTime)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
            .Caption = "Begin Date"
            .Description = "The begin date of the review stage."
            .IsValueType = True
            .IsRequired = True
            .AccessModifier = AccessModifiers.FriendOrProtected
            .TypeRef = "datetime"
            .IsAvailableforAdvancedSearch = True
            
        End With
        objSchema.Add(dpi)

        dpi = New DateValuePropertyInfo
        With dpi
            .Name = "EndDate"
            .ColumnName = "END_DATE"
            .Type = GetType(DateTime)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
            .Caption = "End Date"
            .Description = "The end date of the review stage."
            .IsValueType = True
            .AccessModifier = AccessModifiers.FriendOrProtected
            .TypeRef = "datetime"
            .IsAvailableforAdvancedSearch = True
            
        End With
        objSchema.Add(dpi)

        ' Required day count, default 0, allowed range 0 through 999.
        ipi = New IntegerValuePropertyInfo
        With ipi
            .Name = "DefaultDaysToReview"
            .ColumnName = "DEFAULT_DAYS_TO_REVIEW"
            .Type = GetType(Integer)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
            .Caption = "Default Days To Review"
            .Description = "Identifies the default number of days a reviewer has to review a nominee and provide scoring information. This will be used to set the default review due date for each reviewer assignment."
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 0
            .MinValue = 0
            .MaxValue = 999
            .AccessModifier = AccessModifiers.FriendOrProtected
            .TypeRef = "COUNT_SMALL"
            .IsAvailableforAdvancedSearch = True
            
        End With
        objSchema.Add(ipi)

        ' Not marked required, but defaults to True, so scoring questions are on unless set
        ' otherwise.
        bpi = New BooleanValuePropertyInfo
        With bpi
            .Name = "UseScoringQuestionsFlag"
            .ColumnName = "USE_SCORING_QUESTIONS_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
            .Caption = "Use Scoring Questions"
            .Description = "Identifies whether reviewers will answer questions as part of their review of a nominee. When set to N, allows reviewers to manually enter the score for the nominee. This can be set differently for each stage."
            .IsValueType = True
            .DefaultValue = True
            .AccessModifier = AccessModifiers.FriendOrProtected
            .TypeRef = "YES_NO"
            .IsAvailableforAdvancedSearch = True
            
        End With
        objSchema.Add(bpi)

        ' The audit fields start here. AddedBy and AddedOn are required, ChangedBy and ChangedOn
        ' are not, and none of the four is offered for advanced search.
        spi = New StringValuePropertyInfo
        With spi
            .Name = "AddedBy"
            .ColumnName = "ADDOPER"
            .Type = GetType(String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
            .Caption = "Added By"
            .Description = "Added By"
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.FriendOrProtected
            .TypeRef = "USER_ID"
            
        End With
        objSchema.Add(spi)

        dpi = New DateValuePropertyInfo
        With dpi
            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(DateTime)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
            .Caption = "Added On"
            .Description = "Added On"
            .IsValueType = True
            .IsRequired = True
            ' The default is computed once, when this schema is built, so it holds the date of
            ' that call rather than the date each record is created.
            .DefaultValue = Date.Today.Date
            .AccessModifier = AccessModifiers.FriendOrProtected
            .TypeRef = "datetime"
            
        End With
        objSchema.Add(dpi)

        spi = New StringValuePropertyInfo
        With spi
            .Name = "ChangedBy"
            .ColumnName = "MODOPER"
            .Type = GetType(String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
            .Caption = "Changed By"
            .Description = "Changed By"
            .IsValueType = True
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.FriendOrProtected
            .TypeRef = "USER_ID"
            
        End With
        objSchema.Add(spi)

        dpi = New DateValuePropertyInfo
        With dpi
            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            .Type = GetType(DateTime)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
            .Caption = "Changed On"
            .Description = "Changed On"
            .IsValueType = True
            .AccessModifier = AccessModifiers.FriendOrProtected
            .TypeRef = "datetime"
            
        End With
        objSchema.Add(dpi)

        ' Required and defaulting to 0. The TypeRef marks it as the concurrency column for this
        ' table.
        lpi = New LongValuePropertyInfo
        With lpi
            .Name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"
            .Type = GetType(Int64)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
            .Caption = "Concurrency Id"
            .Description = "Concurrency Id"
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 0
            .AccessModifier = AccessModifiers.FriendOrProtected
            .TypeRef = "CONCURRENCY_ID"
            
        End With
        objSchema.Add(lpi)

        ' code properties
        Dim cvpi As CodePropertyInfo
        ' Code-table properties are typed as AppCode. Each one's SUBSYSTEM and TYPE parameters
        ' pick the code list it draws from.
        cvpi = New CodePropertyInfo
        With cvpi
            .Name = "ReviewStageCode"
            .ColumnName = "REVIEW_STAGE_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.CodeTable
            .Type = GetType(AppCode)
            .Caption = "Review Stage"
            .Description = "The name of the review stage. In 7.5.1, two review stages will be supported."
            .IsRequired = True
            .IsAvailableforAdvancedSearch = True
            .AccessModifier = AccessModifiers.FriendOrProtected
            .Parameters.Add(New CodeParameter("SUBSYSTEM", "AWD", False))
            .Parameters.Add(New CodeParameter("TYPE", "REVIEW_STAGE", False))
            
        End With
        objSchema.Add(cvpi)

        ' Required, like ReviewStageCode, with its codes taken from the AWD subsystem.
        cvpi = New CodePropertyInfo
        With cvpi
            .Name = "ReviewerTypeCode"
            .ColumnName = "REVIEWER_TYPE_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.CodeTable
            .Type = GetType(AppCode)
            .Caption = "Reviewer Type"
            .Description = "Identifies whether a committee or individual reviewers will review award nominees."
            .IsRequired = True
            .IsAvailableforAdvancedSearch = True
            .AccessModifier = AccessModifiers.FriendOrProtected
            .Parameters.Add(New CodeParameter("SUBSYSTEM", "AWD", False))
            .Parameters.Add(New CodeParameter("TYPE", "REVIEWER_TYPE", False))
            
        End With
        objSchema.Add(cvpi)

        ' Not required, and it reads its codes from the ABS subsystem, whereas the two code
        ' properties above use AWD.
        cvpi = New CodePropertyInfo
        With cvpi
            .Name = "ReviewerApprovedForCode"
            .ColumnName = "REVIEWER_APPROVED_FOR_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.CodeTable
            .Type = GetType(AppCode)
            .Caption = "Reviewer Approved For"
            .Description = "If individual reviewers will be used, identifies what they must be approved for to be selected to review nominees."
            .IsAvailableforAdvancedSearch = True
            .AccessModifier = AccessModifiers.FriendOrProtected
            .Parameters.Add(New CodeParameter("SUBSYSTEM", "ABS", False))
            .Parameters.Add(New CodeParameter("TYPE", "REVIEWER_APPROVED_FOR", False))
            
        End With
        objSchema.Add(cvpi)

        ' list properties 
        Dim lstPi As ListPropertyInfo
        ' Composition list of reviewers. Child rows are matched on the process id, organization,
        ' organization unit, award and review stage. Only the first pair, the process id, is
        ' created with True, and every pair uses CodesToValues.
        lstPi = New ListPropertyInfo
        With lstPi
            .Name = "Reviewers"
            .Type = GetType(API.AwardInfo.IAwardProgramReviewers)
            .PropertyType = PropertyTypeEnum.List
            .Caption = "Reviewers"
            .Description = "Reviewers"
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(API.AwardInfo.IAwardProgramReviewers)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 0
            .Relationship.Add(New RelationshipPair("AwardProgramAwardReviewProcessId", "AwardProgramAwardReviewProcessId", True, ValuePropogationFlags.CodesToValues))
            .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", False, ValuePropogationFlags.CodesToValues))
            .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", False, ValuePropogationFlags.CodesToValues))
            .Relationship.Add(New RelationshipPair("AwardId", "AwardId", False, ValuePropogationFlags.CodesToValues))
            .Relationship.Add(New RelationshipPair("ReviewStageCode", "ReviewStageCode", False, ValuePropogationFlags.CodesToValues))
            .Relationship.RelationshipType = RelationshipTypeEnum.Composition
            .AccessModifier = AccessModifiers.FriendOrProtected
            
        End With
        objSchema.Add(lstPi)

        ' Association to the owning award program, with MinOccurs 0 and MaxOccurs 1. It joins on
        ' AwardId alone, the only pair here created with ValuePropogationFlags.None.
        lstPi = New ListPropertyInfo
        With lstPi
            .Name = "AwardInfo"
            .Type = GetType(API.AwardInfo.IAwardProgram)
            .PropertyType = PropertyTypeEnum.List
            .Caption = "Award Info"
            .Description = "Award Info"
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(API.AwardInfo.IAwardPrograms)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 1
            .Relationship.Add(New RelationshipPair("AwardId", "AwardId", True, ValuePropogationFlags.None))
            .Relationship.RelationshipType = RelationshipTypeEnum.Association
            .AccessModifier = AccessModifiers.FriendOrProtected
            
        End With
        objSchema.Add(lstPi)

        ' Composition list of scoring questions. It uses the same five relationship pairs and the
        ' same flags as Reviewers.
        lstPi = New ListPropertyInfo
        With lstPi
            .Name = "ReviewerQuestions"
            .Type = GetType(API.AwardInfo.IAwardProgramAwardScoringQuestions)
            .PropertyType = PropertyTypeEnum.List
            .Caption = "Reviewer Questions"
            .Description = "Reviewer Questions list related to the review stage"
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(API.AwardInfo.IAwardProgramAwardScoringQuestions)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 0
            .Relationship.Add(New RelationshipPair("AwardProgramAwardReviewProcessId", "AwardProgramAwardReviewProcessId", True, ValuePropogationFlags.CodesToValues))
            .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", False, ValuePropogationFlags.CodesToValues))
            .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", False, ValuePropogationFlags.CodesToValues))
            .Relationship.Add(New RelationshipPair("AwardId", "AwardId", False, ValuePropogationFlags.CodesToValues))
            .Relationship.Add(New RelationshipPair("ReviewStageCode", "ReviewStageCode", False, ValuePropogationFlags.CodesToValues))
            .Relationship.RelationshipType = RelationshipTypeEnum.Composition
            .AccessModifier = AccessModifiers.FriendOrProtected
            
        End With
        objSchema.Add(lstPi)

        ' object properties
        Dim opi As ObjectValuePropertyInfo
        ' Object property with no ColumnName. Unlike the list properties, it has no Relationship
        ' set, and IsValueType is True even though its type is an interface.
        opi = New ObjectValuePropertyInfo
        With opi
            .Name = "FirstReviewer"
            .Type = GetType(API.AwardInfo.IAwardProgramReviewer)
            .PropertyType = PropertyTypeEnum.Normal
            .Caption = "First Reviewer"
            .Description = "First Reviewer"
            .IsValueType = True
            .AccessModifier = AccessModifiers.FriendOrProtected
        End With
        objSchema.Add(opi)
        ' The schema is added to Schemas only after every property is in place.
        Me.Schemas.Add(objSchema)
    End Sub
    
    ''' <summary>
    ''' Shared, so descriptors can be fetched without an instance. It looks up the concrete item
    ''' type and asks it for its property descriptors.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
        Dim apiType As Type, mi As MethodInfo, pdc As PropertyDescriptorCollection
        apiType = [Global].App.GetAPITypeForInterface(GetType(API.AwardInfo.IAwardProgramAwardReviewProcess))
        ' Looks for a public static PropertyDescriptors method on the item type. FlattenHierarchy
        ' also finds one declared as static on a base class.
        mi = apiType.GetMethod("PropertyDescriptors", BindingFlags.Public Or BindingFlags.Static Or BindingFlags.FlattenHierarchy)
        If mi Is Nothing Then
            ' Falls back to standard TypeDescriptor reflection over the item type's properties
            ' when no such method exists.
            pdc = TypeDescriptor.GetProperties(apiType)
        Else
            ' Invoked with Nothing as the target and no arguments because the method is static and
            ' takes no parameters. Its result is cast to PropertyDescriptorCollection.
            pdc = DirectCast(mi.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
        End If
        Return pdc
    End Function
    
    
End Class
End Namespace
