' Adds structure-master rules over the generated base class. Validate checks the committee
' customer and, only for a newly added structure, requires its begin date to be later than every
' existing begin date for the same committee and sub customer, as found by ValidateBeginDate.
' IsStructureCurrent reports whether today's server date lies within the structure's dates.
' PositionListForCommittee pairs each detail's position code with its description from the COM
' POSITION application codes.
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.CommitteeInfo
Imports CALNENIX.API.Core
Imports CALNENIX.API.Base.CustomerInfo
Imports CALNENIX.API.ApplicationInfo

Namespace CommitteeInfo
    <Serializable()>
    Public Class CommitteeStructureMaster
        Inherits Generated.CommitteeInfo.CommitteeStructureMaster

#Region " Constructors "
        Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(Container As IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub

        Public Sub New(Container As IBusinessObjectCollection, Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(Schema As ISchema)
            MyBase.New(Schema)
        End Sub
#End Region

        ''' <summary>
        ''' Without a loaded customer the structure is treated as not enforced instead of failing;
        ''' otherwise the customer's flag is passed through.
        ''' </summary>
        Public Overrides ReadOnly Property EnforceCommitteeStructureFlag() As Boolean
            Get
                If Me.Customer Is Nothing Then
                    Return False
                End If
                Return Customer.EnforceCommitteeStructureFlag
            End Get
        End Property

        Public Overloads Overrides Sub Validate()
            MyBase.Validate()
            ' from com_cm.cm_a110_pre
            CustomerValidator.Assert(Me, "CommitteeMasterCustomer", "CommitteeSubCustomer", "T", "", True)
            ' The begin-date rule runs only while ObjectState is Added. For a saved structure its
            ' issue is neither added nor removed.
            If Me.ObjectState = Enumerations.BusinessObjectState.Added Then
                '  Validate if Begin Date > Begin Date for previous Structures
                ' from com_sp_cm.cm_a110_26

                BeginDateGreaterThanPreviousBeginDatesOfSameCommittee.Assert(Not ValidateBeginDate, Me)


            End If

        End Sub

        ''' <summary>
        ''' Loads every structure for this committee master and sub customer, newest begin date
        ''' first, and compares against the first one; with none found it returns True. The
        ''' comparison is strict, so if the latest existing begin date is the first of a month, a
        ''' new date on that same day gives False and a day later gives True.
        ''' </summary>
        Private Function ValidateBeginDate() As Boolean
            ' try and see if the first begin date is found

            Dim pstructures As ICommitteeStructureMasters = _
               CType(GetCollection(Enumerations.NamespaceEnum.CommitteeInfo, "CommitteeStructureMasters"), ICommitteeStructureMasters)

            pstructures.FillMode = Enumerations.CollectionFillModeEnum.Unconditional

            pstructures.Filter.Add("CommitteeMasterCustomer", Me.CommitteeMasterCustomer)

            pstructures.Filter.Add("CommitteeSubCustomer", CStr(CommitteeSubCustomer))
            pstructures.Sort("BeginDate", System.ComponentModel.ListSortDirection.Descending)
            pstructures.Fill()
            If pstructures.Count = 0 Then
                Return True
            Else
                ' make sure that the given begin date is Greater than the begin date
                ' of the previous structure( structure with largest begin date)
                If BeginDate > pstructures.Item(0).BeginDate Then
                    Return True
                Else
                    Return False
                End If
            End If
        End Function

        Public Overrides ReadOnly Property IsStructureCurrent() As Boolean
            Get
                ' structure is current if current date falls between the
                ' begin and end dates of structure
                ' 
                Dim currentDate As Date = App.ServerDateTime.Date
                ' An EndDate equal to Date.MinValue means no end date, so such a structure is
                ' current from BeginDate onward. Both bounds are inclusive, so a structure ending
                ' today is still current.
                If currentDate >= BeginDate Then
                    If currentDate <= EndDate OrElse EndDate = Date.MinValue Then
                        Return True
                    End If
                End If

                Return False
            End Get
        End Property
        Public Overrides ReadOnly Property PositionListForCommittee As ICodeList
            Get
                Dim pCodes As API.ApplicationInfo.IApplicationCodes = _
    CType(GetCollection(Enumerations.NamespaceEnum.ApplicationInfo, "ApplicationCodes"), API.ApplicationInfo.IApplicationCodes)

                ' The codes are fetched on every read. Each detail's PositionCodeString is looked
                ' up by Code and its Description is used directly, so every detail's position must
                ' be among the fetched COM POSITION codes.
                pCodes.FillMode = Enumerations.CollectionFillModeEnum.IncludeRelated
                pCodes.Filter.Add("Subsystem", "COM")
                pCodes.Filter.Add("Type", "POSITION")
                pCodes.Fill()

                Dim pitem As CommitteeStructureDetail
                Dim description As String
                Dim plist As ICodeList = New CodeList
                ' The list holds one entry per detail, in the order of Details.
                For Each pitem In Me.Details
                    description = CType(pCodes.FindObject("Code", pitem.PositionCodeString), IApplicationCode).Description

                    plist.Add(pitem.PositionCodeString, description)
                Next
                Return plist

            End Get
        End Property
    End Class


End Namespace
