Imports System.ComponentModel
Imports CALNENIX.Common
Imports CALNENIX.API.Core
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Core.Validation
Imports Assert = CALNENIX.API.Core.Validation.Assert

Namespace MarketingInfo

  ''' <summary>
  ''' Email template kept in two forms: EmailBodyAPICompatible holds ##PropertyName## merge fields,
  ''' and EmailBody holds the same text with ##ColumnName## fields.
  ''' </summary>
  <Serializable()>
  Public Class MarketingEmailMessage
    Inherits Generated.MarketingInfo.MarketingEmailMessage

    ''' <summary>
    ''' All three keys describe the same view. CreateAppMetaViewColumnList stores all three lists
    ''' together, so each getter only needs to check its own key before fetching.
    ''' </summary>
    Protected Const PropertyListHashKey As String = "PropertyList:MKT007:MKT_CUS_PROSPECT_INFO_VW"
    Protected Const TestDataListHashKey As String = "TestDataList:MKT007:MKT_CUS_PROSPECT_INFO_VW"
    Protected Const ColumnMappingListHashKey As String = "ColumnMappingList:MKT007:MKT_CUS_PROSPECT_INFO_VW"
    Protected Const BeginTag As String = "##"
    Protected Const EndTag As String = "##"
    Protected Const DefaultTestData As String = "Test"

#Region "Constructors"

    Public Sub New()
      MyBase.New()
    End Sub

    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection)
      MyBase.New(Container)
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
      MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As ISchema)
      MyBase.New(Schema)
    End Sub

#End Region

#Region "   Properties   "

    ''' <summary>
    ''' Builds three lists keyed by API property name from the MKT007 view metadata and stores them
    ''' in the application code cache. Later reads are served from the cache instead of refilling
    ''' the collection.
    ''' </summary>
    Private Sub CreateAppMetaViewColumnList()
      ' Build Code Lists
      Dim APIPropertyList As ICodeList = New CodeList
      Dim TestDataList As ICodeList = New CodeList
      Dim DatabaseColumnMappingsList As ICodeList = New CodeList

      Dim ViewColumns As IApplicationMetadataViewColumns = _
        GetCollection(NamespaceEnum.ApplicationInfo, "ApplicationMetadataViewColumns")
      With ViewColumns
        .FillMode = CollectionFillModeEnum.Without_Child_Or_Parent_Data
        .Filter.Add("Application", "MKT007")
        .Filter.Add("ViewName", "MKT_CUS_PROSPECT_INFO_VW")
        .Fill()
      End With

      ' ### Links the API Properties in field data to the actual table column names in the CALNENIX database view. ###
      For Each viewColumn As IApplicationMetadataViewColumn In ViewColumns
        APIPropertyList.Add(viewColumn.APIPropertyName, viewColumn.ColumnKey)
        TestDataList.Add(viewColumn.APIPropertyName, viewColumn.TestData)
        DatabaseColumnMappingsList.Add(viewColumn.APIPropertyName, viewColumn.ColumnName)
      Next

      [Global].App.CodeCache.Store(PropertyListHashKey, APIPropertyList)
      [Global].App.CodeCache.Store(TestDataListHashKey, TestDataList)
      [Global].App.CodeCache.Store(ColumnMappingListHashKey, DatabaseColumnMappingsList)
    End Sub

    Private ReadOnly Property TestDataList() As ICodeList
      Get
        If [Global].App.CodeCache.Contains(TestDataListHashKey) = False Then
          CreateAppMetaViewColumnList()
        End If
        Return [Global].App.CodeCache.Fetch(TestDataListHashKey)
      End Get
    End Property

    Private Function ReplaceAPIProperties(ByVal Value As String) As String
      ' ### Iterates through each database column mapping, ###
      ' ### searches the email message body for that API Property, ###
      ' ### and replaces the API Property with the database column ###
      ' Check if List is in Codecache and if not create it
      If [Global].App.CodeCache.Contains(ColumnMappingListHashKey) = False Then
        CreateAppMetaViewColumnList()
      End If

      ' ### iterates through each code list entry, finds that code in the text and replaces it with the description, ###
      ' ### finally returns the description based text ###
      Dim DatabaseColumnMappings As ICodeList = [Global].App.CodeCache.Fetch(ColumnMappingListHashKey)
      For Each entry As ICodeEntry In DatabaseColumnMappings
        ' With a mapping FirstName -> FIRST_NAME, "Dear ##FirstName##" becomes "Dear
        ' ##FIRST_NAME##". The tags are kept so the stored body still marks merge fields. The
        ' match is case-sensitive, and fields with no mapping stay as typed.
        Value = Value.Replace(String.Concat(BeginTag, entry.Code, EndTag), String.Concat(BeginTag, entry.Description, EndTag))
      Next
      Return Value

    End Function

    Public Overrides Property EmailBody As String
      Get
        Return MyBase.EmailBody
      End Get
      Set(ByVal value As String)
      End Set
    End Property

    Public Overrides Property EmailBodyAPICompatible As String
      Get
        Return MyBase.EmailBodyAPICompatible
      End Get
      Set(ByVal value As String)
        MyBase.EmailBodyAPICompatible = value
        ' EmailBody is written only here, through MyBase, because its own setter ignores
        ' assignments. This keeps the column-based body derived from the API-compatible text.
        MyBase.EmailBody = ReplaceAPIProperties(value)
      End Set
    End Property

    Public Overrides ReadOnly Property EmailAPIPropertyList As ICodeList
      Get

        ' Check if List is in Codecache and if not create it 
        If [Global].App.CodeCache.Contains(PropertyListHashKey) = False Then
          CreateAppMetaViewColumnList()
        End If

        Return [Global].App.CodeCache.Fetch(PropertyListHashKey)

      End Get
    End Property

    ''' <summary>
    ''' Preview drops the tags. With empty test data for FirstName, "Dear ##FirstName##" yields
    ''' "Dear Test".
    ''' </summary>
    Public Overrides ReadOnly Property MessageTextPreview As String
      Get
        ' Define current mail body in template
        Dim TemplateText As String = EmailBodyAPICompatible

        ' Take test data from code cache that match the view 'MKT_CUS_PROSPECT_INFO_VW' 
        ' and replace each API Property with its test data
        Dim userEnteredText As ICodeList = TestDataList
        For Each entry As ICodeEntry In userEnteredText
          TemplateText = TemplateText.Replace(String.Concat(BeginTag, entry.Code, EndTag), _
          CStr(IIf(entry.Description = "", DefaultTestData, entry.Description)))
        Next
        Return TemplateText

      End Get
    End Property

    Public Overrides Sub CheckSpelling()
    End Sub

#End Region

  End Class
End Namespace
