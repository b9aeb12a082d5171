' Represents one segment of an organization's GL account structure and controls how segments are
' numbered, sized and masked. BuildRow marks the parent organization as using fixed-length GL
' accounts. SetDefaults gives a new segment its organization, the next segment number and the
' organization's mask. Once the organization has any GL account masters, changes to SegmentLength
' and GLSegmentTypeCode are dropped and a CannotModifyField issue is raised instead. Lookups that
' must ignore the business context turn [Global].UseContextInQuery off and set it back to True in
' a Finally block.
Imports System.ComponentModel
Imports System.Text

Namespace GeneralLedgerInfo
<Serializable()> Public Class GLAccountStructure
    Inherits Generated.GeneralLedgerInfo.GLAccountStructure

#Region "Constructors"

    Public Sub New(info As Runtime.Serialization.SerializationInfo, context As Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

    Public Sub New()
    End Sub

    Public Sub New(Container As CALNENIX.API.Core.IBusinessObjectCollection)
        MyBase.New(Container)
    End Sub

    Public Sub New(Container As CALNENIX.API.Core.IBusinessObjectCollection, Row As System.Data.DataRow)
        MyBase.New(Container, Row)
    End Sub

    Public Sub New(Schema As CALNENIX.API.Core.ISchema)
        MyBase.New(Schema)
    End Sub

#End Region

    ''' <summary>
    ''' Only an IApplicationOrganization parent is touched; its FixedGLAcctLengthFlag is forced to
    ''' True before the base builds the row.
    ''' </summary>
    Protected Overrides Sub BuildRow()
        Dim poApplicationOrganization As CALNENIX.API.ApplicationInfo.IApplicationOrganization = Nothing

        'Set Fixed GL Account Length = True    
        If Not ParentObject Is Nothing AndAlso TypeOf ParentObject Is CALNENIX.API.ApplicationInfo.IApplicationOrganization Then
            poApplicationOrganization = CType(ParentObject, CALNENIX.API.ApplicationInfo.IApplicationOrganization)
            If Not poApplicationOrganization.FixedGLAcctLengthFlag Then
                poApplicationOrganization.FixedGLAcctLengthFlag = True
            End If
        End If

        MyBase.BuildRow()
    End Sub

    ''' <summary>
    ''' Base defaults run first. The parent is then cast to ApplicationOrganization, so any other
    ''' parent type throws InvalidCastException.
    ''' </summary>
    Public Overrides Sub SetDefaults()
        MyBase.SetDefaults()
        Dim poGLAccountStructureList As List(Of Core.IBusinessObject)

        Try

            [Global].UseContextInQuery = False
            ' Set the organization
            OrganizationId = CType(ParentObject, Generated.ApplicationInfo.ApplicationOrganization).OrganizationId

            'Set Segment Number
            poGLAccountStructureList = OrganizationInfo.GLAccountStructures.GetSortedList("SegmentNumber", ListSortDirection.Ascending)
            ' SegmentNumber is read-only on insert, so the lock is lifted only for this one
            ' assignment. When no segment exists yet, the new one gets 1.
            Schema("SegmentNumber").IsReadOnly.OnInsert = False
            ' The next number follows the highest existing one, not the count: segments 1, 2 and 5
            ' give 6, and no segments give 1.
            If poGLAccountStructureList.Count = 0 Then
                SegmentNumber = 1
            Else
                SegmentNumber = CType(poGLAccountStructureList(poGLAccountStructureList.Count - 1), CALNENIX.API.GeneralLedgerInfo.IGLAccountStructure).SegmentNumber + 1
            End If
            Schema("SegmentNumber").IsReadOnly.OnInsert = True

            ' Compute GL Account Mask Property
            GLAccountMask = OrganizationInfo.GLAccountMask

        Finally
            [Global].UseContextInQuery = True
            poGLAccountStructureList = Nothing

        End Try

    End Sub

    Private Function CalculateSegmentStartPosition() As Int32

    End Function

    ''' <summary>
    ''' The getter always returns the organization's mask, so a value passed to the setter is stored
    ''' on the base but is not what this property reads back.
    ''' </summary>
    Public Overrides Property GLAccountMask As String

        Get
            Return MyBase.OrganizationInfo.GLAccountMask
        End Get
        Set(ByVal value As String)

            MyBase.GLAccountMask = value
        End Set
    End Property

    ''' <summary>
    ''' Builds this segment's part of the mask. A length of 4 gives #### as segment 1, or -#### as a
    ''' later segment with separator -. A length of 0 gives an empty string.
    ''' </summary>
    Public Overrides ReadOnly Property GLAccountMaskByLine As String
        Get
            Dim Smask As StringBuilder = New StringBuilder()

            If SegmentLength = 0 Then
                Return ""
            End If

            If SegmentNumber = 1 Then
                Smask.Append("#"c, CType(SegmentLength, Integer))
            Else
                If OrganizationInfo.GLAccountSeparator.Length > 0 Then
                    Smask.Append(OrganizationInfo.GLAccountSeparator)
                End If
                Smask.Append("#"c, CType(SegmentLength, Integer))
            End If

            Return Smask.ToString()
        End Get
    End Property

    ''' <summary>
    ''' When accounts already exist, the new value is ignored and only the CannotModifyField issue
    ''' records the attempt.
    ''' </summary>
    Public Overrides Property SegmentLength As Int64

        Get
            Return MyBase.SegmentLength
        End Get
        Set(ByVal value As Int64)
            'Determining whether Account masks are already created or not
            If AreAccountsDefinedForTheOrganization("Segment Length") = False Then
                MyBase.SegmentLength = value
                ' After the length is stored, the organization recomputes its mask and listeners
                ' are told that the mask and start position may have changed.
                OrganizationInfo.ComputeAccountMask()
                NotifyPropertyChanged("GLAccountMask")
                NotifyPropertyChanged("SegmentStartPosition")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Setting True clears the flag on the other structures through the container, which must be
    ''' IGLAccountStructures; setting False affects only this one.
    ''' </summary>
    Public Overrides Property CompanySegmentFlag As Boolean

        Get
            Return MyBase.CompanySegmentFlag
        End Get
        Set(ByVal value As Boolean)
            MyBase.CompanySegmentFlag = value
            ''Uncheck the Company Segment for all the other records in the collection when the property is set to True for an Account Structure
            If value Then
                CType(Container, CALNENIX.API.GeneralLedgerInfo.IGLAccountStructures).ResetCompanySegmentFlagOnOtherAccountStructures(Me)
            End If

        End Set
    End Property


    ''' <summary>
    ''' Sorts the organization's structures by segment number and gives each a start position. The
    ''' first starts at 1, and each next one starts at the previous start plus the separator length
    ''' plus the previous length. Lengths 3, 4 and 2 with separator - give 1, 5 and 10.
    ''' </summary>
    Private Sub SetStartPositionForEachSegment(ByVal poAccountStructure As CALNENIX.API.GeneralLedgerInfo.IGLAccountStructure)
        Dim iLastSegmentLength As Int32 = 0, iLastStartPosition As Int32 = 0
        Dim iStart As Int32 = 0
        Dim poGLAccountStructures As CALNENIX.API.GeneralLedgerInfo.IGLAccountStructures
        Dim Separator As String = poAccountStructure.OrganizationInfo.GLAccountSeparator

        Try
            poGLAccountStructures = Me.OrganizationInfo.GLAccountStructures
            [Global].UseContextInQuery = False
            poAccountStructure.OrganizationInfo.GLAccountStructures.Sort("SegmentNumber", ListSortDirection.Ascending)

            For iStart = 0 To poAccountStructure.OrganizationInfo.GLAccountStructures.Count - 1

                If iStart = 0 Then
                    iLastStartPosition = 1
                Else

                    iLastStartPosition = iLastStartPosition + Separator.Length + iLastSegmentLength

                End If


                ' The Int64 length is narrowed to Integer; values outside the Int32 range throw
                ' OverflowException.
                iLastSegmentLength = CType(poAccountStructure.OrganizationInfo.GLAccountStructures(iStart).SegmentLength, Integer)
                poAccountStructure.OrganizationInfo.GLAccountStructures(iStart).SegmentStartPosition = iLastStartPosition


            Next

        Finally
            poGLAccountStructures = Nothing
            [Global].UseContextInQuery = True

        End Try
    End Sub

    ''' <summary>
    ''' True when the organization has any GL account master. The same result is passed to
    ''' CannotModifyField.Assert under the given display name, so callers get the issue without
    ''' raising it themselves.
    ''' </summary>
    Private Function AreAccountsDefinedForTheOrganization(ByVal PropertyName As String) As Boolean
        Dim bRetVal As Boolean

        bRetVal = OrganizationInfo.GLAccountMasters.Count > 0
        CannotModifyField.Assert(bRetVal, PropertyName, Me)

        Return OrganizationInfo.GLAccountMasters.Count > 0

    End Function

    ''' <summary>
    ''' Same guard as SegmentLength: the code changes only while the organization has no GL account
    ''' masters.
    ''' </summary>
    Public Overrides Property GLSegmentTypeCode As Core.ICode
        Get
            Return MyBase.GLSegmentTypeCode
        End Get
        Set(ByVal value As Core.ICode)
            'Determining whether Account masks are already created or not
            If AreAccountsDefinedForTheOrganization("GL Segment Type") = False Then
                MyBase.GLSegmentTypeCode = value
            End If
        End Set
    End Property

End Class
End Namespace
