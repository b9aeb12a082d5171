Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.API.Core
Imports CALNENIX.API.FundRaisingInfo
Imports CALNENIX.API.Generated.FundRaisingInfo
Imports CALNENIX.Common
Imports CALNENIX.Enumerations

Namespace FundRaisingInfo

    ''' <summary>
    ''' Donor recognition level for a customer type. Validation flags a second level with the same
    ''' customer type and level code, and deletion is blocked while the level is in use.
    ''' </summary>
    <Serializable()> _
    Public Class FundRaisingRecognitionLevel
        Inherits Global.CALNENIX.API.Generated.FundRaisingInfo.FundRaisingRecognitionLevel

#Region "Constructors"

        ''' <summary>
        ''' Initializes an instance of this class
        ''' </summary>
        Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        ''' <summary>
        ''' Creates an emtpy Recongtion Level object. Can be used both for saved (when
        ''' loading from database) and unsaved (when adding new recognition level by user) notices
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Creates Recognition Level object. This constructor is used when filling collection.
        ''' </summary>
        Public Sub New(Container As IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub

        ''' <summary>
        ''' Creates Recognition Level object. This constructor is used Add method of collection.
        ''' </summary>
        Public Sub New(Container As IBusinessObjectCollection, Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        ''' <summary>
        ''' This constructor creates an returns a new IFundRaisingRecognitionLevel 
        ''' object with a an interface.
        ''' </summary>
        ''' <param name="Schema">You must send in a FundRaisingRecognitionLevelSchema object that implements the IFundRaisingRecognitionLevelSchema interface.</param>
        Public Sub New(Schema As ISchema)
            MyBase.New(Schema)
        End Sub
#End Region

#Region "Methods"

        ''' <summary>
        ''' Custom Validation
        ''' </summary>
        ''' <remarks></remarks>
        Public Overrides Sub Validate()
            MyBase.Validate()

            'Check for duplicate FndRecognitionLevel and CustomerTypeCode
            CheckDuplicateRecognitionLevel()

            'Centura CustVal 147  Validation.
            CheckDuplicateMinimumAmount()
        End Sub

        ''' <summary>
        ''' True when a RATE_STRUCTURE_DEFAULT row matches this level's organization, unit,
        ''' recognition structure, customer type and level code.
        ''' </summary>
        Public Function IsRateStructureDefaulExists() As Boolean
            Dim oKeys As New Collections.Hashtable

            oKeys.Add("ORG_ID", OrganizationId)
            oKeys.Add("ORG_UNIT_ID", OrganizationUnitId)
            oKeys.Add("FND_RECOGNITION_STRUCTURE", RecognitionStructure)
            oKeys.Add("FND_CUSTOMER_TYPE_CODE", CustomerTypeCodeString)
            oKeys.Add("FND_RECOGNITION_LEVEL", RecognitionLevelCode)

            Return FundRaisingCommon.IsRecordExist("RATE_STRUCTURE_DEFAULT", oKeys, Nothing)

        End Function

#End Region

#Region "Public Properties"

        Public Overrides ReadOnly Property CanDelete As Boolean
            Get
                ' Starts from the base result, so the checks below can only block a delete, never
                ' allow one.
                Dim bResults As Boolean = MyBase.CanDelete
                '
                'Dont allow delete if there are reference tables.
                'this need to change when support and execution tables exist.
                '
                If IsNewObjectFlag = False Then
                    ' Only saved levels are checked. OrElse skips the rate-structure query when
                    ' customer recognitions already exist.
                    If CustomerRecognitions.Count > 0 OrElse IsRateStructureDefaulExists() Then
                        bResults = False
                    End If
                End If

                Return bResults
            End Get
        End Property

#End Region

#Region "Private Methods"

        ''' <summary>
        ''' Find duplicate minimum amount for selected customer type
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub CheckDuplicateMinimumAmount()
            ' With an empty container, the issue is neither raised nor cleared.
            If Container.Count > 0 Then
                ' Starts False, so the Assert below clears an issue left by an earlier validation
                ' when no duplicate is found.
                Dim DuplicateMinimumAmount As Boolean = False

                'Look for another level with the same customer type and minimum amount
                For ii As Integer = Container.Count - 1 To 0 Step -1
                    Dim ThisRecognitionLevel As IFundRaisingRecognitionLevel = CType(Container(ii), IFundRaisingRecognitionLevel)

                    ' This level is skipped by UniqueKey. A match needs the same customer type and
                    ' minimum amount, whatever its level code.
                    If Me.UniqueKey <> ThisRecognitionLevel.UniqueKey AndAlso
                        Me.CustomerTypeCodeString = ThisRecognitionLevel.CustomerTypeCodeString AndAlso
                        Me.MinimumAmount = ThisRecognitionLevel.MinimumAmount Then
                        DuplicateMinimumAmount = True
                        Exit For
                    End If
                Next

                'Return messsage if duplicate
                DuplicateMinimumAmountIssue.Assert(DuplicateMinimumAmount, Me, MinimumAmount)
            End If
        End Sub

        Private Sub CheckDuplicateRecognitionLevel()
            If Container.Count > 0 Then
                Dim DuplicateRecognitionLevel As Boolean = False

                'Look for another level with the same customer type and level code
                For ii As Integer = Container.Count - 1 To 0 Step -1
                    Dim ThisRecognitionLevel As IFundRaisingRecognitionLevel =
                        CType(Container(ii), IFundRaisingRecognitionLevel)

                    ' Matches on customer type and level code only, whatever the minimum amounts.
                    If Me.UniqueKey <> ThisRecognitionLevel.UniqueKey AndAlso
                        Me.CustomerTypeCodeString = ThisRecognitionLevel.CustomerTypeCodeString AndAlso
                        Me.RecognitionLevelCode = ThisRecognitionLevel.RecognitionLevelCode Then
                        DuplicateRecognitionLevel = True
                        Exit For
                    End If
                Next

                'Return messsage if duplicate
                DuplicateRecognitionLevelCodeIssue.Assert(DuplicateRecognitionLevel,
                                                          Me,
                                                          RecognitionLevelCode)
            End If
        End Sub

#End Region

    End Class

End Namespace
