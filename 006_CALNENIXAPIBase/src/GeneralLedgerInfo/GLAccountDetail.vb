Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.GeneralLedgerInfo
Imports CALNENIX.Common
Imports CALNENIX.SqlObjects
Imports System.Text
Imports System.Linq

Namespace GeneralLedgerInfo
  <Serializable()> _
  Public Class GLAccountDetail
    Inherits CALNENIX.API.Generated.GeneralLedgerInfo.GLAccountDetail

    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)

      MyBase.New(info, context)
    End Sub

    Public Sub New()

      MyBase.New()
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

    ''' <summary>
    ''' Gets a value indicating whether object can be deleted.
    ''' </summary>
    ''' <value>boolean value.</value>
    Public Overrides ReadOnly Property CanDelete As Boolean
      Get
        ' Deletion is blocked only when segment validation is on, the detail is not new, and some
        ' account matches the segment's pattern. The issue is asserted on every read of this
        ' property.
        Dim bIsAccountExists As Boolean = False
        ' If Account segment exists for the deletion of Account master information
        ' Get the GL Account Mask to be used in search
        If Me.GLAccountStructure.OrganizationInfo.ValidateGLSegmentFlag AndAlso Not Me.IsNewObjectFlag Then
          Dim sGLAccountToFilter As String = GetGLAccountMaskForDBSearch()
          bIsAccountExists = IsGLAccountExist(sGLAccountToFilter)

          CannotDeleteSegmentIssue.Assert(bIsAccountExists, Me)
        End If
        Return Not bIsAccountExists
      End Get
    End Property

    ''' <summary>
    ''' Gets or sets Segment Value.
    ''' </summary>
    ''' <value>string value.</value>
    Public Overrides Property SegmentValue As String
      Get
        Return MyBase.SegmentValue
      End Get

      Set(value As String)
        ' The new value is stored first and reverted if the old value is already used by an
        ' account. New objects and unchanged values skip the lookup. The length check below runs
        ' in every case.
        Dim bIgnore As Boolean = True
        Dim bExists As Boolean = False

        ' get the current value before updating
        ' if the Segment value already exist
        ' If Account segment exists for the modification of Account master information
        Dim sValue As String = SegmentValue
        ' now set the value
        MyBase.SegmentValue = value

        ' Once the update happens, if segment is defined, 
        ' check the value of the Segment Value

        If Me.GLAccountStructure.OrganizationInfo.ValidateGLSegmentFlag Then

          If Not Me.IsNewObjectFlag Then
            bIgnore = StringsEqual(sValue, value)

            If Not bIgnore Then
              ' Updating Segment Value and not New Segment Value
              Dim sGLAccountToFilter As String = GetGLAccountMaskForDBSearch()

              bExists = IsGLAccountExist(sGLAccountToFilter)

              CannotChangeSegmentIssue.Assert(bExists, Me)

              If bExists Then
                MyBase.SegmentValue = sValue
              End If

            End If
          End If
        End If

        InvalidSegmentLength.Assert(MyBase.SegmentValue.Length <> Me.GLAccountStructure.SegmentLength, CInt(Me.GLAccountStructure.SegmentLength), Me)

      End Set
    End Property

    ''' <summary>
    ''' Checks if the account already exists in account masters table.
    ''' </summary>
    ''' <param name="sGLAccountToCompare">Gl account to compare with.</param>
    ''' <returns>boolean value indicating if var exists.</returns>
    ''' <remarks>When account is delete, it will be inactive and still in account detail.</remarks>
    Private Function IsGLAccountExist(ByVal sGLAccountToCompare As String) As Boolean

      ' Starts as True, so an empty pattern or an unsuccessful query counts as existing and blocks
      ' the change or delete.
      Dim bExists As Boolean = True

      If sGLAccountToCompare.Length > 0 Then

        Dim cmd As New ExistsRequest("FGL_ACCOUNT_MASTER")
        ' Add the Organization Id as equality
        With cmd
          .Tables.Add("FGL_ACCOUNT_MASTER")
          .QueryParameters.Add("FGL_ACCOUNT_MASTER", "ORG_ID", "ORG_ID", Me.OrganizationId)
          ' Matched with LIKE, so each "_" in the pattern matches any one character.
          .QueryParameters.Add("FGL_ACCOUNT_MASTER", "ACCOUNT", "ACCOUNT", sGLAccountToCompare.ToString(), System.Data.ParameterDirection.Input, QueryOperatorType.LIKE)
        End With

        Dim oResult As IQueryResult = App.Execute(cmd)

        If oResult.Success Then
          bExists = (oResult.DataSet.Tables(0).Rows.Count > 0)
        End If

      End If

      Return bExists

    End Function

    ''' <summary>
    ''' Gets the GL account mask for db search.
    ''' </summary>
    ''' <returns>string value.</returns>
    Private Function GetGLAccountMaskForDBSearch() As String

      ' Builds a LIKE pattern over the whole account. The original segment value fills this
      ' segment's place, and wildcards fill the others plus one per separator. Example: segment
      ' lengths 2, 4 and 3, with this segment second and original value "1000", give
      ' "___1000____".
      Dim sWhereClauseForAccount As New StringBuilder()

      Me.GLAccountStructure.OrganizationInfo.GLAccountStructures.Fill()
      ' Sorting by segment number puts each piece at its position in the account.
      Me.GLAccountStructure.OrganizationInfo.GLAccountStructures.Sort("SegmentNumber")

      ' Get the GL Account Mask to be used in search  from the Account Structures

      For Each oStructure As IGLAccountStructure In Me.GLAccountStructure.OrganizationInfo.GLAccountStructures

        If (oStructure.SegmentNumber = Me.GLAccountStructure.SegmentNumber) Then

          If Not String.IsNullOrEmpty(CStr(Me.GetOriginalPropertyValue("SegmentValue"))) Then
            sWhereClauseForAccount.Append(Me.GetOriginalPropertyValue("SegmentValue") & "_")

          Else
            ' With no original value, this segment is all wildcards too, so any account matches.
            sWhereClauseForAccount.Append("_"c, CInt(oStructure.SegmentLength + 1))

          End If
        Else

          sWhereClauseForAccount.Append("_"c, CInt(oStructure.SegmentLength + 1))

        End If

      Next

      Dim sGLAccountToFilter As String = sWhereClauseForAccount.ToString()
      If Not String.IsNullOrEmpty(sGLAccountToFilter) Then
        ' Drops the separator wildcard appended after the last segment.
        sGLAccountToFilter = sGLAccountToFilter.Substring(0, sGLAccountToFilter.Length - 1)
      Else
        sGLAccountToFilter = ""
      End If

      Return sGLAccountToFilter
    End Function

  End Class
End Namespace
