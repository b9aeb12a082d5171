Option Explicit On
Imports System
Imports CALNENIX.API.Core
Imports CALNENIX.API.Base.Interfaces
Imports System.Text
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.API.AwardInfo
Imports CALNENIX.Server.BusinessMessages
Imports CALNENIX.API.Core.Extensions
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Core.Validation.Issues
Imports CALNENIX.API.Core.Validation.Responses
Imports CALNENIX.SqlObjects
Imports Milerel.DataServices.AL.ActivityLibrary
Imports Milerel.DataServices.BL.BusinessLibrary


Namespace AwardInfo
''' <summary>
''' Document attached to an award program. A new document gets the next sort order. Once nominees or
''' nominations exist, it cannot be deleted and some edits are blocked.
''' </summary>
<Serializable()> _
  Public Class AwardProgramDocument
  Inherits CALNENIX.API.Generated.AwardInfo.AwardProgramDocument

#Region " Private Fields "
  Private _RecursiveCall As Boolean = False
  Private _IsNomineeExists As Boolean?
#End Region
#Region " Constructors "

#Region " Deserialization "
  Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, _
    ByVal context As System.Runtime.Serialization.StreamingContext)

    MyBase.New(info, context)

    ' Insert code here to handle any custom fields added to the class that
    ' may require special handling during serialization or deserialization

  End Sub
#End Region

#Region " Overloaded - New "
  ''' <summary>
  ''' Create a new empty object.
  ''' </summary>
  ''' <remarks>For use by serialization routines.  Parent collection cannot be defined.</remarks>
  Public Sub New()
    MyBase.New()

    'Insert any code required to set defaults or initialize the object here.
  End Sub

  ''' <summary>
  ''' Creates a new object in a parent collection.
  ''' </summary>
  ''' <param name="Container">Reference to parent collection.</param>
  ''' <remarks></remarks>
  Public Sub New(ByVal Container As IBusinessObjectCollection)
    MyBase.New(Container)

    'Insert any code required to set defaults or initialize the object here.
  End Sub

  ''' <summary>
  ''' Creates a new object in a parent collection, populated from a data row.
  ''' </summary>
  ''' <param name="Container">Reference to parent collection.</param>
  ''' <param name="Row">Reference to data row.</param>
  ''' <remarks></remarks>
  Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
    MyBase.New(Container, Row)

    'Insert any code required to set defaults or initialize the object here.
  End Sub

  ''' <summary>
  ''' Create a new empty object using the provided schema.
  ''' </summary>
  ''' <remarks></remarks>
  Public Sub New(ByVal Schema As ISchema)
    MyBase.New(Schema)

    'Insert any code required to set defaults or initialize the object here.
  End Sub

#End Region

#End Region

#Region " Interfaced Properties "

#Region " Parent Overridden "

  Public Overrides ReadOnly Property CanDelete As Boolean
    Get
      ' Each read of this property queries for nominee documents and asserts the issue with the
      ' result. The issue is therefore raised or cleared on every read.
      Dim exist As Boolean = AwardCommon.IsRecordExist(OrganizationId, OrganizationUnitId, _
                                                       "AWD_NOMINEE_DOCUMENT", "AWARD_DOCUMENT_ID", Me.AwardDocumentId.ToString(), True)
      DeleteAwardObjectIssue.Assert(exist, Me, "Award Program Document", "Nominations exist, cannot delete this record.")

      If Not MyBase.CanDelete OrElse exist Then
        Return False
      End If
      Return True
    End Get
  End Property

  Public Overrides Property Description As String
    Get
      Return MyBase.Description
    End Get
    Set(value As String)
      ' Trailing spaces are dropped. value must not be Nothing, since TrimEnd is called on it.
      MyBase.Description = value.TrimEnd
    End Set
  End Property


  Public Overrides ReadOnly Property WebDocumentDescription As String
    Get
      Dim sb As New StringBuilder

      ' Example: a required document of type LTR described "Bio" gives "* (LTR) - Bio - Required".
      If MyBase.RequiredFlag Then sb.Append("* ")
      sb.Append("(")
      sb.Append(MyBase.DocumentTypeCode)
      sb.Append(") - ")
      sb.Append(MyBase.Description)
      If MyBase.RequiredFlag Then sb.Append(" - Required")

      Return sb.ToString()
    End Get

  End Property

  Public Overrides Property AwardId As Long
    Get
      Return MyBase.AwardId
    End Get
    Set(ByVal value As Long)
      MyBase.AwardId = value

      ' The sort order is taken once the award is known, because the fallback query in
      ' GetMaxSortOrder filters on AwardId. A nonzero order set earlier is kept.
      If Me.IsNewObjectFlag And Me.SortOrder = 0 Then
        Me.SortOrder = GetMaxSortOrder() + 1
      End If
    End Set
  End Property

  Public Overrides Property RequiredFlag As Boolean
    Get
      Return MyBase.RequiredFlag
    End Get
    Set(ByVal value As Boolean)
      ' Making a saved document required is refused once live nominations exist for the award. The
      ' stored flag stays false and the issue is raised only once, because the key check stops a
      ' duplicate. The change notification makes bound views reread the unchanged value. Clearing
      ' the flag is never blocked, and neither are new documents.
      If value AndAlso Not MyBase.RequiredFlag AndAlso Not Me.IsNewObjectFlag AndAlso IsNominationExists() Then
        If Not Me.ValidationIssues.Contains(DocumentRequiredFlagIssue.GetKey(Me)) Then
          DocumentRequiredFlagIssue.Assert(True, Me)
        End If
        Me.NotifyPropertyChanged("RequiredFlag")
      Else
        MyBase.RequiredFlag = value
        DocumentRequiredFlagIssue.Assert(False, Me)
      End If
    End Set
  End Property

  Public Overrides Property Quantity As Integer
    Get
      Return MyBase.Quantity
    End Get
    Set(ByVal value As Integer)
      ' New documents skip the nominee query. For saved ones, the first answer is cached in
      ' _IsNomineeExists for the life of this object.
      Dim hasNominee As Boolean = If(Me.IsNewObjectFlag OrElse Not IsNomineeExists(), False, True)

      ' Asserting with hasNominee clears the issue when the change is allowed. A refused change
      ' keeps the old value and only notifies.
      CannotChangeAwardPropertyValueIssue.Assert(hasNominee, Me, "Quantity", "Nominee exists, cannot change Quantity.")
      If Not hasNominee Then
        MyBase.Quantity = value
      Else
        Me.NotifyPropertyChanged("Quantity")
      End If
    End Set
  End Property

#End Region

#End Region

#Region " Business Methods "
  Public Overrides Sub Validate()
    MyBase.Validate()

    ' Applies the same rule to new documents whose AwardId was never set.
    If Me.IsNewObjectFlag And Me.SortOrder = 0 Then
      Me.SortOrder = GetMaxSortOrder() + 1
    End If
  End Sub
#End Region

#Region "Private Methods"
  Private Function GetMaxSortOrder() As Integer
    If Me.ParentObject IsNot Nothing AndAlso TypeOf (Me.ParentObject) Is IAwardProgram Then
      Dim pdrCol = DirectCast(ParentObject, IAwardProgram)
      ' The lambda reads SortOrder late-bound, so every entry must expose it. For an empty
      ' collection Max returns Nothing, which CInt turns into 0. With orders 1, 2 and 5 the next
      ' order is 6; gaps are not refilled.
      Return CInt(pdrCol.Documents.Cast(Of Object).Select(Function(obj) obj.SortOrder).Max)
    End If
    Return AwardCommon.ExecuteSQLAndReturnSingleValue(Of Integer)(String.Format("SELECT ISNULL(MAX(SORT_ORDER),0) MAX_SORT_ORDER FROM AWD_PROGRAM_DOCUMENT WHERE AWARD_ID = {0}", AwardId))
  End Function

  Private Function IsNominationExists() As Boolean
    Dim exist As Boolean = False
    ' This is not cached: each call queries nominations for this award, filtered on the draft
    ' status codes.
    Dim existsRequest As New ExistsRequest("AWD_NOMINEE_NOMINATION")

    With existsRequest
      .Tables.Add("AWD_NOMINEE_NOMINATION", "AWD_NOMINEE_NOMINATION")
      .QueryParameters.Add("AWD_NOMINEE_NOMINATION", "AWARD_ID", "P_AWARD_ID", AwardId)
      .QueryParameters.Add(New ParameterItem("AWD_NOMINEE_NOMINATION", "NOMINATION_STATUS_CODE", "NOMINATION_STATUS_CODE", "DRAFT", ParameterDirection.Input, QueryOperatorType.Equal))
      .QueryParameters.Add(New ParameterItem("AWD_NOMINEE_NOMINATION", "NOMINATION_STATUS_CODE", "NOMINATION_STATUS_CODE1", "DRAFT_PAYMENT_PENDING", ParameterDirection.Input, QueryOperatorType.Equal))
    End With

    Dim res As IQueryResult = App.Execute(existsRequest)
    If res.Success Then
      ' A failed query counts as no nominations, so the change goes through.
      exist = res.DataSet.Tables(0).Rows.Count > 0
    End If

    Return exist
  End Function

  Private Function IsNomineeExists() As Boolean
    ' The result is cached per instance, so a nominee added after the first check is not seen by
    ' this object.
    If Not _IsNomineeExists.HasValue Then
      _IsNomineeExists = AwardCommon.IsRecordExist(OrganizationId, OrganizationUnitId, _
                                                   "AWD_NOMINEE", "AWARD_ID", AwardId, True)
    End If
    Return _IsNomineeExists.GetValueOrDefault(False)
  End Function

#End Region


End Class
End Namespace
