Imports CALNENIX.API.Core
Imports System.ComponentModel
Imports System.Reflection
Imports System.Runtime.Serialization

Namespace TranscriptInfo
  <Serializable, Description("A collection of TranscriptExamDetail objects."),
    ListBindable(True), Bindable(True)> Public Class TranscriptExamDetails
    Inherits BusinessObjectCollection
    Implements CALNENIX.API.TranscriptInfo.ITranscriptExamDetails

#Region "  Constructors  "
    Public Sub New()
      MyBase.new()
    End Sub

    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
    End Sub

    Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub

    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      MyBase.New(info, context)
    End Sub

#End Region

#Region "  Initialization  "
    Protected Overrides Sub InitializeClass()
      If Name.Length = 0 Then
        Name = "TranscriptExamDetails"
      End If
      CALNENIXNamespace = Enumerations.NamespaceEnum.TranscriptInfo
      _ListInterface = GetType(CALNENIX.API.TranscriptInfo.ITranscriptExamDetails)
      _ListType = [Global].App.GetAPITypeForInterface(_ListInterface)
      _ItemInterface = GetType(CALNENIX.API.TranscriptInfo.ITranscriptExamDetail)
      _ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)
    End Sub
#End Region

#Region "  ReadOnly Properties  "
    ' Class Level Read Only Properties, not backed by Schema
#End Region

#Region "  Collection Access Properties  "
    ' Class Level Properties that already exist in the schema for access into structured collections,
    '   commonly (but not always) based on Primary/Foreign Key relationships, including ListProperties
#End Region

#Region "  Public Operations  "
    Default Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.TranscriptInfo.ITranscriptExamDetail
      Get
        If (nIndex >= 0) And (nIndex < Items.Count) Then
          Return CType(MyBase.Item(nIndex), CALNENIX.API.TranscriptInfo.ITranscriptExamDetail)
        Else
          Return Nothing
        End If
      End Get
    End Property

    Public Overridable Overloads Sub Fill(ByVal OrganizationId As String, ByVal OrganizationUnitId As String, ByVal ExamCode As String, ByVal TestCode As String)
      Filter.Reset()
      Filter.Add("OrganizationId", OrganizationId)
      Filter.Add("OrganizationUnitId", OrganizationUnitId)
      Filter.Add("TestCode", TestCode)
      Filter.Add("ExamCode", ExamCode)
      Fill()
    End Sub

    Public Shadows Function Add(ByVal Item As CALNENIX.API.TranscriptInfo.ITranscriptExamDetail) As Integer
      MyBase.Add(CType(Item, IBusinessObject))
      Return Count - 1
    End Function

    Public Shadows Function AddNew() As CALNENIX.API.TranscriptInfo.ITranscriptExamDetail
      Return CType(MyBase.AddNew(), CALNENIX.API.TranscriptInfo.ITranscriptExamDetail)
    End Function

    Public Shadows Function CreateNew() As CALNENIX.API.TranscriptInfo.ITranscriptExamDetail
      Dim o As IBusinessObject = BaseCreateNew()
      o.IsNewObjectFlag = True
      Return CType(o, CALNENIX.API.TranscriptInfo.ITranscriptExamDetail)
    End Function

    Public Shadows Sub Remove(ByVal Item As CALNENIX.API.TranscriptInfo.ITranscriptExamDetail)
      MyBase.Remove(CType(Item, IBusinessObject))
    End Sub
#End Region

#Region "  Schema Population & Field Definitions  "
    Protected Overrides Sub InitializeSchema()

      Dim s As Core.ISchema = New Core.Schema()

      s.Name = _ListInterface.FullName
      s.ItemCaption = "Transcript Exam Detail"
      s.TableName = "TRN_EXAM_DETAIL"
      s.DatabaseObjectType = DatabaseObjectTypeEnum.Table

      ' Access Field Definitions

      'OrganizationId Property and Definitions
      Dim organizationIdProp As StringValuePropertyInfo = New StringValuePropertyInfo()
      With organizationIdProp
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
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "varchar"
      End With
      s.Add(organizationIdProp)

      'OrganizationUnitId Property and Definitions
      Dim organizationUnitIdProp As StringValuePropertyInfo = New StringValuePropertyInfo()
      With organizationUnitIdProp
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
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "varchar"
      End With
      s.Add(organizationUnitIdProp)

      'Description Property and Definitions
      Dim descriptionProp As StringValuePropertyInfo = New StringValuePropertyInfo()
      With descriptionProp
        .Name = "Description"
        .ColumnName = "DESCRIPTION"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
        .Caption = "Description"
        .Description = "This value property displays the description."
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 50
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "MEDIUM_DESCRIPTION"
      End With
      s.Add(descriptionProp)

      'AddedBy Property and Definitions
      Dim addedbyProp As StringValuePropertyInfo = New StringValuePropertyInfo()
      With addedbyProp
        .Name = "AddedBy"
        .ColumnName = "ADDOPER"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
        .Caption = "Added by"
        .Description = "This value property displays the name of the person who added the record."
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 20
        .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "USER_ID"
      End With
      s.Add(addedbyProp)

      'AddedOn Property and Definitions
      Dim addedonProp As DateValuePropertyInfo = New DateValuePropertyInfo()
      With addedonProp
        .Name = "AddedOn"
        .ColumnName = "ADDDATE"
        .Type = GetType(DateTime)
        .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
        .Caption = "Added on"
        .Description = "This value property displays the date the record was added."
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "datetime"
      End With
      s.Add(addedonProp)

      'ChangedBy Property and Definitions
      Dim changedbyProp As StringValuePropertyInfo = New StringValuePropertyInfo()
      With changedbyProp
        .Name = "ChangedBy"
        .ColumnName = "MODOPER"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
        .Caption = "Modified by"
        .Description = "This value property displays the name of the person who last modified the record."
        .IsValueType = True
        .MaxLength = 20
        .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "USER_ID"
      End With
      s.Add(changedbyProp)

      'ChangedOn Property and Definitions
      Dim changedonProp As DateValuePropertyInfo = New DateValuePropertyInfo()
      With changedonProp
        .Name = "ChangedOn"
        .ColumnName = "MODDATE"
        .Type = GetType(DateTime)
        .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
        .Caption = "Modified on"
        .Description = "This value property displays the date the record was last modified."
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "datetime"
      End With
      s.Add(changedonProp)

      'ConcurrencyId Property and Definitions
      Dim concurrencyidProp As LongValuePropertyInfo = New LongValuePropertyInfo()
      With concurrencyidProp
        .Name = "ConcurrencyId"
        .ColumnName = "CONCURRENCY_ID"
        .Type = GetType(Long)
        .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
        .Caption = "Concurrency ID"
        .Description = "This value property displays the concurrency ID."
        .IsValueType = True
        .MinValue = 0
        .MaxValue = 999999999999
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "CONCURRENCY_ID"
      End With
      s.Add(concurrencyidProp)

      'TestCode Property and Definitions
      Dim testcodeProp As StringValuePropertyInfo = New StringValuePropertyInfo()
      With testcodeProp
        .Name = "TestCode"
        .ColumnName = "TEST_CODE"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
        .Caption = "Test"
        .Description = "This value property displays the test code."
        .IsValueType = True
        .IsRequired = True
        .IsReadOnly.OnUpdate = True
        .KeyPosition = 4
        .MaxLength = 24
        .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "CODE_CODE"
      End With
      s.Add(testcodeProp)

      'ExamCode Property and Definitions
      Dim examcodeProp As StringValuePropertyInfo = New StringValuePropertyInfo()
      With examcodeProp
        .Name = "ExamCode"
        .ColumnName = "EXAM_CODE"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
        .Caption = "Exam Code"
        .Description = "This value property displays the exam code."
        .IsValueType = True
        .IsRequired = True
        .IsReadOnly.OnUpdate = True
        .KeyPosition = 3
        .MaxLength = 24
        .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "CODE_CODE"
      End With
      s.Add(examcodeProp)

      'TranscriptProgramInfo Property and Definitions
      Dim trnprograminfoProp As ListPropertyInfo = New ListPropertyInfo()
      With trnprograminfoProp
        .Name = "TranscriptProgramInfo"
        .Type = GetType(CALNENIX.API.TranscriptInfo.ITranscriptPrograms)
        .PropertyType = Enumerations.PropertyTypeEnum.ListProperty
        .Caption = ""
        .Description = "This list property displays the transcript program information for the selected exam and test."
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.TranscriptInfo.ITranscriptPrograms)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 0
        .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, Enumerations.ValuePropogationFlags.ChildMayChangeParent))
        .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, Enumerations.ValuePropogationFlags.ChildMayChangeParent))
        .Relationship.Add(New RelationshipPair("ExamCode", "ExamCode", True, Enumerations.ValuePropogationFlags.ChildMayChangeParent))
        .Relationship.Add(New RelationshipPair("TestCode", "TestCode", True, Enumerations.ValuePropogationFlags.ChildMayChangeParent))
        .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.MasterDetail
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
      End With
      s.Add(trnprograminfoProp)
      Schemas.Add(s)

    End Sub

    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
      Dim m As System.Reflection.MethodInfo
      Dim o As Type
      o = [Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.TranscriptInfo.ITranscriptExamDetail))
      m = o.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Public Or _
            Reflection.BindingFlags.Static Or Reflection.BindingFlags.FlattenHierarchy)
      If m Is Nothing Then
        Return System.ComponentModel.TypeDescriptor.GetProperties(o)
      Else
        Return CType(m.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
      End If
    End Function

#End Region

  End Class
End Namespace
