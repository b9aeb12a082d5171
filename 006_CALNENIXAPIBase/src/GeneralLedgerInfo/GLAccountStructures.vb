Imports System.ComponentModel
Imports CALNENIX.API.Base.TransactionInfo

Namespace GeneralLedgerInfo
  <Serializable()> _
  Public Class GLAccountStructures
    Inherits Generated.GeneralLedgerInfo.GLAccountStructures

#Region " Constructors "

    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub

    Public Sub New()
      MyBase.New()
    End Sub

    Public Sub New(ByVal OrgID As String, ByVal OrgUnitId As String)
      MyBase.New(OrgID, OrgUnitId)
    End Sub

    Public Sub New(ByVal Name As String, ByVal ParentObject As Core.IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub

#End Region

    ''' <summary>
    ''' Execute the default fill for the object with the default class contstants sproc
    ''' This call should be overridden by the Framework Object - and called by the base object level
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub Fill()
      MyBase.Fill(True)
    End Sub


    ''' <summary>
    ''' The structure check runs before base validation, so segment issues and the mask written to
    ''' the parent are already set when base rules run.
    ''' </summary>
    Protected Overrides Function Validate() As Boolean

      ValidateAccountStructure()
      Return MyBase.Validate()

    End Function


    ''' <summary>
    ''' Sets SegmentStartPosition, 1-based, on every item. Each start is the previous start plus the
    ''' previous segment length plus the separator length. Example: lengths 3, 2, 4 with a
    ''' one-character separator give 1, 5, 8. The argument is only used to read the separator.
    ''' </summary>
    Private Sub SetStartPositionForEachSegment(ByVal poAccountStructure As CALNENIX.API.GeneralLedgerInfo.IGLAccountStructure)

      ' dCurrentLength is the running start position. oAccStrIndex holds the length of the
      ' previous segment.
      Dim dCurrentLength, iIndex, oAccStrIndex As Integer
      Dim sSeparator As String = poAccountStructure.OrganizationInfo.GLAccountSeparator

      oAccStrIndex = 0

      ' Sort the Collection based on Segment Number(Position)
      Table.[Select]("", "SEGMENT_NO")

      For iIndex = 0 To Count - 1

        'First Segment will always start with Position at 1.
        If iIndex = 0 Then
          dCurrentLength = 1
        Else
          ' Increment Postion at which next Account Structure Segment will appear. Add the separator length each time...
          dCurrentLength = dCurrentLength + sSeparator.Length + oAccStrIndex
        End If

        ' Get the previous Account Segment Orders Length
        oAccStrIndex = Item(iIndex).SegmentLength
        Item(iIndex).SegmentStartPosition = dCurrentLength
      Next

    End Sub

    ''' <summary>
    ''' Builds the account mask from the non-deleted segments that fit within GLAccountLength and
    ''' writes it to the parent organization. An empty collection changes nothing and raises or
    ''' clears no issue.
    ''' </summary>
    Private Function ValidateAccountStructure() As Boolean
      Dim iMaxAcctLength As Integer = 0
      Dim iIndex As Integer ' Account Structure Index
      Dim iAccountMask As Integer              ' Account Mask (length)
      Dim sbStructureMasks, sbAccountMask, sbStructureMasksParent As System.Text.StringBuilder
      Dim sAccountSeparator As String = String.Empty

      If Me.Count > 0 Then

        ' Length and separator come from the first item. All segments are taken to share one
        ' organization.
        iMaxAcctLength = Me.Item(0).OrganizationInfo.GLAccountLength
        sAccountSeparator = Me.Item(0).OrganizationInfo.GLAccountSeparator

        sbStructureMasks = New System.Text.StringBuilder
        sbStructureMasksParent = New System.Text.StringBuilder
        sbAccountMask = New System.Text.StringBuilder

        iIndex = 0
        iAccountMask = 0

        ' UseContextInQuery is switched off only inside this Try. The Finally turns it back on
        ' even if an exception is thrown.
        Try

          ' Starts as GLAccountLength '$' characters; with length 6 it is "$$$$$$". Each fitting
          ' segment overwrites its own slice.
          sbStructureMasksParent.Append("$"c, iMaxAcctLength)

          ' Do not set the key (do not load the collection)
          [Global].UseContextInQuery = False

          ' Sort the Collection based on Segment Number(Position)
          Me.Sort("SegmentNumber", ListSortDirection.Ascending)

          Dim sbSegmentMask As System.Text.StringBuilder
          Dim iSegmentStartPosition, iSegmentEndPosition As Integer

          ' Runs in SegmentNumber order because each offset depends on the segments before it.
          For iIndex = 0 To Me.Count - 1

            sbSegmentMask = New System.Text.StringBuilder

            ' The segment is not deleted
            If Me.Item(iIndex).ObjectState <> Enumerations.BusinessObjectState.Deleted Then

              ' Append the segment mask to the structure masks
              sbStructureMasks.Append(Me.Item(iIndex).GLAccountMaskByLine)

              sbSegmentMask.Append("$"c, Me.Item(iIndex).GLAccountMaskByLine.Length)
              SetStartPositionForEachSegment(Me.Item(iIndex))

              iSegmentStartPosition = Me.Item(iIndex).SegmentStartPosition
              ' Offset is start minus 1, less the separator that begins the segment's mask.
              ' Example: start 5 with "-" gives offset 3.
              iSegmentEndPosition = (iSegmentStartPosition - 1)
              If iSegmentEndPosition > 0 Then
                iSegmentEndPosition = iSegmentEndPosition - sAccountSeparator.Length
              End If
              AccountLengthIsGreaterThanDefined.Assert(((iSegmentEndPosition + Me.Item(iIndex).GLAccountMaskByLine.Length) > iMaxAcctLength), Me.Item(iIndex))
              'Do not add the account mask if the account length is greater than defined, it would fail
              If (iSegmentEndPosition + Me.Item(iIndex).GLAccountMaskByLine.ToString.Length) <= iMaxAcctLength Then
                ' StringBuilder.Replace throws ArgumentException on an empty old value, so empty
                ' segment masks are skipped. Example: "$$$$$$", offset 3, mask "99" gives
                ' "$$$99$".
                If sbSegmentMask.ToString.Length > 0 Then
                  sbStructureMasksParent.Replace(sbSegmentMask.ToString, _
                     Me.Item(iIndex).GLAccountMaskByLine.ToString, iSegmentEndPosition, _
                     Me.Item(iIndex).GLAccountMaskByLine.ToString.Length)
                End If

                If Me.Item(iIndex).GLAccountMaskByLine.ToString.Length > 0 Then
                  sbAccountMask.Append(Me.Item(iIndex).GLAccountMaskByLine.ToString)
                End If
              End If

            End If

          Next

          If Me.Count > 0 Then
            ' Masks are written only when there is a parent, and CType requires it to be an
            ' IApplicationOrganization.
            If Not Me.ParentObject Is Nothing Then
              ' The account mask and account structure masks are not consistent
              InvalidAccountStructure.Assert(sbStructureMasks.ToString <> sbAccountMask.ToString, Me.Item(0))
              ' Cheking if Account segment structure mask is different from account mask
              If sbStructureMasks.ToString = sbAccountMask.ToString Then
                CType(Me.ParentObject, CALNENIX.API.ApplicationInfo.IApplicationOrganization).GLAccountMask = sbStructureMasksParent.ToString
                Me.Item(0).OrganizationInfo.GLAccountMask = sbStructureMasksParent.ToString
              Else
                CType(Me.ParentObject, CALNENIX.API.ApplicationInfo.IApplicationOrganization).GLAccountMask = sbAccountMask.ToString
                Me.Item(0).OrganizationInfo.GLAccountMask = sbAccountMask.ToString
              End If

            End If

          End If

        Finally
          [Global].UseContextInQuery = True
        End Try

      End If

    End Function

    Protected Overrides Sub RemoveItem(ByVal index As Integer)
      Dim IsUsed As Boolean = False
      Dim IsUsedInt As Integer

      ' A saved segment cannot be removed once its organization has any GL account master. New
      ' segments can always be removed.
      If Me.Item(index).IsNewObjectFlag = True OrElse Me.Item(index).OrganizationInfo.GLAccountMasters.Count <= 0 Then
        IsUsedInt = 0
      Else
        IsUsedInt = 1
      End If

      ' Integer to Boolean: 0 becomes False and 1 becomes True.
      IsUsed = IsUsedInt
      CannotModifyField.Assert(IsUsed, "Account segment structure", Me.Item(index))

      If Not IsUsed Then
        MyBase.RemoveItem(index)
        ' Initialize the number of Account Segments to zero when removing the entire Account Structure.
        If Not Me.ParentObject Is Nothing AndAlso TypeOf (Me.ParentObject) Is CALNENIX.API.ApplicationInfo.IApplicationOrganization Then
          ' The mask is reset only for an IApplicationOrganization parent. Other parents, or no
          ' parent, are left as they are.
          With CType(Me.ParentObject, CALNENIX.API.ApplicationInfo.IApplicationOrganization)
            .GLAccountMask = ""
            .ComputeAccountMask()
          End With
        End If

      End If

    End Sub


    ''' <summary>
    ''' Clears CompanySegmentFlag on every other non-deleted structure, matched by UniqueKey, so at
    ''' most the given one keeps it. The given structure's own flag is not set here. Nothing is a
    ''' no-op.
    ''' </summary>
    Public Overrides Sub ResetCompanySegmentFlagOnOtherAccountStructures(ByVal oAccStructure As CALNENIX.API.GeneralLedgerInfo.IGLAccountStructure)
      If oAccStructure Is Nothing Then Exit Sub

      Dim oStructure As CALNENIX.API.GeneralLedgerInfo.IGLAccountStructure

      For Each oStructure In Me
        If oStructure.ObjectState <> Enumerations.BusinessObjectState.Deleted AndAlso oStructure.CompanySegmentFlag = True AndAlso Not CALNENIX.Common.Utilities.StringsEqual(oStructure.UniqueKey, oAccStructure.UniqueKey) Then
          oStructure.CompanySegmentFlag = False
        End If
      Next
    End Sub
  End Class
End Namespace
