' Keeps the purge sequences of one archive purge application free of duplicate table names and
' sequence numbers. Each check first finds the sibling sequences. When the parent is an
' IArcPurgeApplication, these are its PurgeSequences; otherwise a fresh ArcPurgeSequences
' collection is filtered by ApplicationName and filled. BuildRow uses the same lookup to give a
' new row the next sequence number in steps of ten. TableName also decides whether
' RelatedKeyColumn is editable, and the ORDER_MASTER row cannot be deleted.
Imports CALNENIX.API.ApplicationInfo
Namespace ApplicationInfo
    <Serializable()> _
    Public Class ArcPurgeSequence
        Inherits CALNENIX.API.Generated.ApplicationInfo.ArcPurgeSequence

#Region "Constructors"

        ''' <summary>
        ''' Used by serialization. Do not use this constructor.
        ''' </summary>
        ''' <param name="info"></param>
        ''' <param name="context"></param>
        ''' <remarks></remarks>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        ''' <summary>
        ''' Creates a new object.
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub New()
            'for daa object
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Creates a new object.
        ''' </summary>
        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub

        ''' <summary>
        ''' Creates a new object populated with data from the DataRow.
        ''' </summary>
        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        ''' <summary>
        ''' Creates an instance of this class
        ''' </summary>
        ''' <param name="Schema">Metadata about this class.</param>
        Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
            MyBase.New(Schema)
            'place non-database dependent setup code here
        End Sub
#End Region

#Region "Properties"
        Public Overrides Property TableSeqNumber() As Long
            Get
                Return MyBase.TableSeqNumber
            End Get
            Set(ByVal value As Long)

                Dim bItemFound As Boolean

                Dim oPurgeApp As CALNENIX.API.ApplicationInfo.IArcPurgeApplication
                Dim oPurgeSeqs As CALNENIX.API.ApplicationInfo.IArcPurgeSequences
                ' When the parent is a purge application its sequences are used directly, so no
                ' Fill is run.
                If Not ParentObject Is Nothing AndAlso TypeOf ParentObject Is CALNENIX.API.ApplicationInfo.IArcPurgeApplication Then
                    oPurgeApp = CType(ParentObject, CALNENIX.API.ApplicationInfo.IArcPurgeApplication)
                    oPurgeSeqs = oPurgeApp.PurgeSequences
                Else
                    ' Without such a parent the collection is loaded for this ApplicationName; if
                    ' GetCollection gives Nothing, no duplicate can be found and the value is
                    ' accepted.
                    oPurgeSeqs = CType(GetCollection(Enumerations.NamespaceEnum.ApplicationInfo, "ArcPurgeSequences"), CALNENIX.API.ApplicationInfo.IArcPurgeSequences)

                    If Not oPurgeSeqs Is Nothing Then
                        oPurgeSeqs.Filter.Add("ApplicationName", Me.ApplicationName)
                        oPurgeSeqs.Fill()
                    End If
                End If


                ' A value already held by a sibling is dropped without any issue, and
                ' TableSeqNumber keeps its previous value. For example, with siblings 10 and 20,
                ' setting 20 leaves the number unchanged.
                If Not oPurgeSeqs Is Nothing AndAlso Not oPurgeSeqs.FindObject("TableSeqNumber", value) Is Nothing Then
                    bItemFound = True
                End If

                If Not bItemFound Then
                    MyBase.TableSeqNumber = value
                End If

            End Set
        End Property

        Public Overrides Property TableName() As String
            Get
                Return MyBase.TableName
            End Get
            Set(ByVal value As String)
                Dim bItemFound As Boolean

                Dim oPurgeApp As CALNENIX.API.ApplicationInfo.IArcPurgeApplication
                Dim oPurgeSeqs As CALNENIX.API.ApplicationInfo.IArcPurgeSequences
                If Not ParentObject Is Nothing AndAlso TypeOf ParentObject Is CALNENIX.API.ApplicationInfo.IArcPurgeApplication Then
                    oPurgeApp = CType(ParentObject, CALNENIX.API.ApplicationInfo.IArcPurgeApplication)
                    oPurgeSeqs = oPurgeApp.PurgeSequences
                Else
                    oPurgeSeqs = CType(GetCollection(Enumerations.NamespaceEnum.ApplicationInfo, "ArcPurgeSequences"), CALNENIX.API.ApplicationInfo.IArcPurgeSequences)

                    If Not oPurgeSeqs Is Nothing Then
                        oPurgeSeqs.Filter.Add("ApplicationName", Me.ApplicationName)
                        oPurgeSeqs.Fill()
                    End If
                End If


                ' Unlike the sequence number, a duplicate table name raises DuplicateTableAdded
                ' with the name, and a unique name removes that issue.
                If Not oPurgeSeqs Is Nothing AndAlso Not oPurgeSeqs.FindObject("TableName", value) Is Nothing Then
                    bItemFound = True
                End If
                DuplicateTableAdded.Assert(bItemFound, Me, value)
                If Not bItemFound Then
                    MyBase.TableName = value
                    ' RelatedKeyColumn is editable only once a table name is set; assigning an
                    ' empty name locks it.
                    If Not CALNENIX.Common.Utilities.StringsEqual(value, "") Then
                        MyBase.ReadOnly("RelatedKeyColumn") = False
                    Else
                        MyBase.ReadOnly("RelatedKeyColumn") = True
                    End If
                End If

            End Set
        End Property

#End Region
#Region "Methods"

        Public Overrides ReadOnly Property CanDelete As Boolean
            Get
                ' The ORDER_MASTER row is refused deletion with an issue; every other row follows
                ' the base rule.
                Dim bIsParentNode As Boolean = CALNENIX.Common.Utilities.StringsEqual(Me.TableName, "ORDER_MASTER")

                If bIsParentNode Then
                    ParentCannotBeDeletedIssue.Assert(bIsParentNode, Me)
                    Return False
                End If

                Return MyBase.CanDelete

            End Get
        End Property

        ''' <summary>
        ''' Sets the values for the properties that are not database driven.
        ''' </summary>
        ''' <remarks></remarks>
        Protected Overrides Sub BuildRow()
            MyBase.BuildRow()
            Dim oPurgeApp As CALNENIX.API.ApplicationInfo.IArcPurgeApplication
            Dim oPurgeSeqs As CALNENIX.API.ApplicationInfo.IArcPurgeSequences
            If Not ParentObject Is Nothing AndAlso TypeOf ParentObject Is CALNENIX.API.ApplicationInfo.IArcPurgeApplication Then
                oPurgeApp = CType(ParentObject, CALNENIX.API.ApplicationInfo.IArcPurgeApplication)
                oPurgeSeqs = oPurgeApp.PurgeSequences
            Else
                oPurgeSeqs = CType(GetCollection(Enumerations.NamespaceEnum.ApplicationInfo, "ArcPurgeSequences"), CALNENIX.API.ApplicationInfo.IArcPurgeSequences)

                If Not oPurgeSeqs Is Nothing Then
                    oPurgeSeqs.Filter.Add("ApplicationName", Me.ApplicationName)
                    oPurgeSeqs.Fill()
                End If
            End If

            ' The new number is the highest sibling number plus 10, so siblings 10, 20 and 30 give
            ' 40; with no siblings it is 10.
            If Not oPurgeSeqs Is Nothing AndAlso oPurgeSeqs.Count > 0 Then

                Dim oList As List(Of CALNENIX.API.Core.IBusinessObject)
                oList = oPurgeSeqs.GetSortedList("TableSeqNumber", System.ComponentModel.ListSortDirection.Descending)

                Dim lnewSeqValue As Long = CType(oList(0), CALNENIX.API.ApplicationInfo.IArcPurgeSequence).TableSeqNumber + 10
                ' Assigned through the property, so the duplicate check in its setter also runs,
                ' and the number is dropped if a sibling already has it.
                TableSeqNumber = lnewSeqValue
            Else
                TableSeqNumber = 10
            End If

            ' A row with no table name starts with RelatedKeyColumn locked.
            If CALNENIX.Common.Utilities.StringsEqual(MyBase.TableName, "") Then
                MyBase.ReadOnly("RelatedKeyColumn") = True
            End If

        End Sub

#End Region

    End Class

End Namespace
