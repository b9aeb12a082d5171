' Collection of marketing list masters that copies each saved or modified master's settings into
' related data during save and validation. The BeforeSave handler copies usage flags and limits
' into every detail of a master whose ModifiedUsageLimit flag is set, then clears that flag.
' Validate keeps each master's saved query in MetaQueryInfo in step with its ListQuerySql, and
' then hands control to the base validation.
Imports System.Runtime.Serialization

Namespace MarketingInfo
    <Serializable()>
    Public Class MarketingListMasters
        Inherits Generated.MarketingInfo.MarketingListMasters

        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        Public Sub New(ByVal Name As String, ByVal ParentObject As Core.IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub
        ''' <summary>
        ''' Masters with no Details, or in any state other than PreviouslySaved or Modified, are
        ''' skipped and keep their ModifiedUsageLimit flag.
        ''' </summary>
        Private Sub MarketingListMasters_BeforeSave(ByRef Cancel As Boolean) Handles MyBase.BeforeSave
            If Me.Count > 0 Then
                Dim x As Integer
                For x = 0 To (Me.Count - 1) Step 1
                    If Me.Item(x).Details IsNot Nothing AndAlso Me.Item(x).Details.Count > 0 Then
                        If Me.Item(x).ObjectState = Enumerations.BusinessObjectState.PreviouslySaved _
                            OrElse Me.Item(x).ObjectState = Enumerations.BusinessObjectState.Modified Then
                            If Me.Item(x).ModifiedUsageLimit = True Then
                                SetMarketingListDetailsProperties(x)
                                ' The flag is cleared only after the copy, so later saves leave
                                ' the details alone until the flag is set again.
                                Me.Item(x).ModifiedUsageLimit = False
                            End If
                        End If
                    End If
                Next

            End If
        End Sub

        Protected Overrides Function Validate() As Boolean
            For Each oMarketingListMaster As API.MarketingInfo.IMarketingListMaster In Me
                With oMarketingListMaster
                    If .ObjectState = Enumerations.BusinessObjectState.PreviouslySaved _
                        OrElse .ObjectState = Enumerations.BusinessObjectState.Modified _
                        Then
                        ' Both the query name and its SQL must be non-empty; otherwise
                        ' MetaQueryInfo is left untouched.
                        If .ListQueryName.Length > 0 AndAlso .ListQuerySql.Length > 0 Then
                            ' An empty MetaQueryInfo is marked unfilled and refreshed, so that
                            ' rows not yet loaded are read before deciding whether to add one.
                            If .MetaQueryInfo.Count = 0 Then
                                .MetaQueryInfo.IsFilled = False
                                .MetaQueryInfo.Refresh(False)
                            End If

                            ' When rows exist, only the first one receives the current SQL; its
                            ' description and other fields keep their old values.
                            If .MetaQueryInfo.Count > 0 Then
                                With .MetaQueryInfo(0)
                                    .GeneratedSql = oMarketingListMaster.ListQuerySql
                                End With
                            Else
                                ' Otherwise a new saved query is built from the master, with its
                                ' category code taken from the description of what
                                ' QueryCategoryCode returns for DataAnalyzerQueryCategory.
                                Dim oMetaDataSavedQuery As API.MetaDataInfo.IMetadataSavedQuery = .MetaQueryInfo.AddNew()
                                With oMetaDataSavedQuery

                                    .QueryCategoryCode = oMarketingListMaster.QueryCategoryCode(oMarketingListMaster.DataAnalyzerQueryCategory).Description
                                    .GeneratedSql = oMarketingListMaster.ListQuerySql
                                    .Description = oMarketingListMaster.ListQueryName
                                    .BOQueryName = oMarketingListMaster.BOQueryName
                                    .BOParentFolder = oMarketingListMaster.BOParentFolder
                                End With
                            End If
                        End If
                    End If
                End With
            Next
            ' The base result is returned as is; the loop above only updates queries and never
            ' makes validation fail.
            Return MyBase.Validate()
        End Function

        Private Sub SetMarketingListDetailsProperties(ByVal iIndex As Integer)
            Dim i As Integer

            For i = 0 To Me.Item(iIndex).Details.Count - 1 Step 1
                ' ToUpper makes the test case-insensitive: "Limited" or "LIMITED" clears
                ' UnlimitedUseFlag, while any other code, including an empty one, sets it.
                If Me.Item(iIndex).UsageLimitCodeString.ToUpper = "LIMITED" Then
                    Me.Item(iIndex).Details(i).UnlimitedUseFlag = False
                Else
                    Me.Item(iIndex).Details(i).UnlimitedUseFlag = True
                End If
                Me.Item(iIndex).Details(i).MailUseFlag = Me.Item(iIndex).MailUseFlag
                Me.Item(iIndex).Details(i).PhoneUseFlag = Me.Item(iIndex).PhoneUseFlag
                Me.Item(iIndex).Details(i).FaxUseFlag = Me.Item(iIndex).FaxUseFlag
                Me.Item(iIndex).Details(i).EmailUseFlag = Me.Item(iIndex).EmailUseFlag
                Me.Item(iIndex).Details(i).CombinedUseFlag = Me.Item(iIndex).CombinedUseFlag

                ' Each channel's use number is replaced by the master's, e.g. a master
                ' MailUseNumber of 5 with a detail value of 3 leaves the detail at 5.
                Me.Item(iIndex).Details(i).MailUseNumber = IncrementDecrementUsageLimit(Me.Item(iIndex).MailUseNumber, Me.Item(iIndex).Details(i).MailUseNumber)

                Me.Item(iIndex).Details(i).PhoneUseNumber = IncrementDecrementUsageLimit(Me.Item(iIndex).PhoneUseNumber, Me.Item(iIndex).Details(i).PhoneUseNumber)
                Me.Item(iIndex).Details(i).FaxUseNumber = IncrementDecrementUsageLimit(Me.Item(iIndex).FaxUseNumber, Me.Item(iIndex).Details(i).FaxUseNumber)
                Me.Item(iIndex).Details(i).EmailUseNumber = IncrementDecrementUsageLimit(Me.Item(iIndex).EmailUseNumber, Me.Item(iIndex).Details(i).EmailUseNumber)
                Me.Item(iIndex).Details(i).CombinedUseNumber = IncrementDecrementUsageLimit(Me.Item(iIndex).CombinedUseNumber, Me.Item(iIndex).Details(i).CombinedUseNumber)


            Next
        End Sub

        ''' <summary>
        ''' CInt throws OverflowException when the list's Long limit is outside the Integer range,
        ''' e.g. 3,000,000,000.
        ''' </summary>
        Private Function IncrementDecrementUsageLimit(ByVal pParentUsageLimit As Long, ByVal pDetailUsageLimit As Long) As Integer

            ' Raised or lowered, the entry's limit becomes the list's.
            Return CInt(pParentUsageLimit)
        End Function

    End Class

End Namespace
