' Extends the generated directory search-parameter record so that which of its fields are editable
' and required follows its own flags. AdvancedFilterFlag gates the caption, data source,
' multiple-selection and prefilter fields. Within that, PrefilterFlag gates the prefilter query
' and value, and AllowMultipleSelections gates DisplayByDefault. The same three steps run after a
' load, after defaults are set and whenever AdvancedFilterFlag is set, so loaded, new and edited
' records end up in the same state. A parameter whose name is on a fixed list of standard inputs
' has its advanced-filter flag locked, and Validate assigns a missing sort order after the highest
' existing one.
Imports CALNENIX.API.Generated
Imports CALNENIX.Common
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.SqlObjects
Imports CALNENIX.API.MembershipInfo

Namespace MembershipInfo

    <Serializable()>
    Public Class MembershipDirSetupSearch
        Inherits Generated.MembershipInfo.MembershipDirSetupSearch

#Region "Member variables"
        ''' <summary>
        ''' Holds only the last result computed by DefaultParameterFlag; the value is recomputed on
        ''' every read.
        ''' </summary>
        Private _DefaultParameterFlag As Boolean
#End Region

#Region "Construct"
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

#End Region

#Region "Property section"

        Public ReadOnly Property DefaultParameterFlag As Boolean
            Get
                ' The name is upper-cased before the exact match, so '@ip_org_id' counts as a
                ' standard parameter. Any name not among the twelve listed gives False.
                _DefaultParameterFlag = False
                Dim lstDefaultParams As List(Of String) = New List(Of String)
                lstDefaultParams.Add("@IP_ORG_ID")
                lstDefaultParams.Add("@IP_ORG_UNIT_ID")
                lstDefaultParams.Add("@IP_IDENTITY_MCID")
                lstDefaultParams.Add("@IP_IDENTITY_SCID")
                lstDefaultParams.Add("@IP_IDENTITY_IP_ADDR")
                lstDefaultParams.Add("@IP_START_INDEX")
                lstDefaultParams.Add("@IP_PAGE_SIZE")
                lstDefaultParams.Add("@IP_LATITUDE")
                lstDefaultParams.Add("@IP_LONGITUDE")
                lstDefaultParams.Add("@IP_SEARCH_DISTANCE")
                lstDefaultParams.Add("@IP_SEARCH_TEXT")
                lstDefaultParams.Add("@IP_MAX_COUNT_TO_FETCH")
                If lstDefaultParams.Contains(Me.ParameterName.ToUpper()) Then
                    _DefaultParameterFlag = True
                End If
                Return _DefaultParameterFlag
            End Get
        End Property

#End Region

#Region "Object method"

        Public Overrides Sub OnFillComplete()
            MyBase.OnFillComplete()
            ' The three steps touch separate settings, so running all of them rebuilds the full
            ' field state from the current flag values regardless of what was set before.
            Me.SetFieldsReadonly()
            Me.SetAdvancedFilterReadonly()
            Me.SetCaptionRequired()
        End Sub

        Public Overrides Sub SetDefaults()
            MyBase.SetDefaults()
            Me.SetFieldsReadonly()
            Me.SetAdvancedFilterReadonly()
            Me.SetCaptionRequired()
        End Sub

        Public Overrides Sub Validate()
            MyBase.Validate()
            ' On a new record, a default SortOrder becomes one past the current maximum; for
            ' example, 3 when the highest sibling is 2.
            If Me.IsNewObjectFlag And Me.SortOrder = Nothing Then
                Me.SortOrder = GetMaxSortOrder() + 1
            End If
        End Sub
#End Region

#Region "business property"
        Public Overrides Property AdvancedFilterFlag As Boolean
            Get
                Return Getter("AdvancedFilterFlag")
            End Get
            Set(value As Boolean)
                Setter("AdvancedFilterFlag", value)
                ' Setting the flag re-derives every dependent read-only and required setting at
                ' once.
                Me.SetFieldsReadonly()
                Me.SetAdvancedFilterReadonly()
                Me.SetCaptionRequired()
            End Set
        End Property

        Public Overrides Property AllowMultipleSelections As Boolean
            Get
                Return Getter(NameOf(AllowMultipleSelections))
            End Get
            Set(value As Boolean)
                Setter(NameOf(AllowMultipleSelections), value)
                ' Besides the read-only state, this rewrites the DisplayByDefault value itself, so
                ' a number entered earlier is replaced.
                Me.SetDisplayByDefaultFieldReadonly()
            End Set
        End Property

        Public Overrides Property PrefilterFlag As Boolean
            Get
                Return Getter(NameOf(PrefilterFlag))
            End Get
            Set(value As Boolean)
                Setter(NameOf(PrefilterFlag), value)
                Me.SetPrefilterFieldsReadonly()
            End Set
        End Property

#End Region

#Region "private method"
        Private Function GetMaxSortOrder() As Integer
            If Me.ParentObject IsNot Nothing AndAlso TypeOf Me.ParentObject Is IMembershipDirSetup Then
                Dim oDirSetup As IMembershipDirSetup = CType(Me.ParentObject, IMembershipDirSetup)
                ' The parent's in-memory list includes unsaved siblings. The SQL branch reads only
                ' saved rows, and ISNULL turns an empty table into 0.
                Return (From param As IMembershipDirSetupSearch In oDirSetup.SearchParameterList Select param.SortOrder).Max()
            Else
                Dim strSq As String = String.Format("SELECT ISNULL(MAX(SORT_ORDER),0) MAX_SORT_ORDER FROM MBR_DIR_SETUP_SEARCH WHERE MBR_DIR_SETUP_ID = {0}", MembershipDirSetupId)
                Return AwardInfo.AwardCommon.ExecuteSQLAndReturnSingleValue(Of Integer)(strSq)
            End If
        End Function

        Private Sub SetFieldsReadonly()
            Me.ReadOnly(NameOf(Me.AllowMultipleSelections)) = Not Me.AdvancedFilterFlag
            Me.ReadOnly(NameOf(Me.CaptionText)) = Not Me.AdvancedFilterFlag
            Me.ReadOnly(NameOf(Me.DataSource)) = Not Me.AdvancedFilterFlag
            Me.ReadOnly(NameOf(Me.DataSourceText)) = Not Me.AdvancedFilterFlag
            Me.ReadOnly(NameOf(Me.PrefilterFlag)) = Not Me.AdvancedFilterFlag

            ' With the advanced filter on, the nested fields follow their own flags; for example,
            ' PrefilterFlag False locks PrefilterQueryString and PrefilterValue. With it off, Not
            ' AdvancedFilterFlag is True here, so every field is locked.
            If Me.AdvancedFilterFlag Then
                Me.ReadOnly(NameOf(Me.PrefilterQueryString)) = Not Me.PrefilterFlag
                Me.ReadOnly(NameOf(Me.PrefilterValue)) = Not Me.PrefilterFlag
                Me.ReadOnly(NameOf(Me.DisplayByDefault)) = Not Me.AllowMultipleSelections
            Else
                Me.ReadOnly(NameOf(Me.PrefilterQueryString)) = Not Me.AdvancedFilterFlag
                Me.ReadOnly(NameOf(Me.PrefilterValue)) = Not Me.AdvancedFilterFlag
                Me.ReadOnly(NameOf(Me.DisplayByDefault)) = Not Me.AdvancedFilterFlag
            End If
        End Sub

        Private Sub SetDisplayByDefaultFieldReadonly()
            Me.ReadOnly(NameOf(Me.DisplayByDefault)) = Not Me.AllowMultipleSelections
            If Me.AllowMultipleSelections Then
                ' Turning multiple selections on sets DisplayByDefault to 5, and turning them off
                ' resets it to 0, whatever it held before.
                Me.DisplayByDefault = 5
            Else
                Me.DisplayByDefault = 0
            End If
        End Sub

        Private Sub SetPrefilterFieldsReadonly()
            ' Unlike SetFieldsReadonly, this ignores AdvancedFilterFlag. It is reached only from
            ' the PrefilterFlag setter, a field SetFieldsReadonly marks read-only while the
            ' advanced filter is off.
            Me.ReadOnly(NameOf(Me.PrefilterQueryString)) = Not Me.PrefilterFlag
            Me.ReadOnly(NameOf(Me.PrefilterValue)) = Not Me.PrefilterFlag
        End Sub

        Private Sub SetAdvancedFilterReadonly()
            ' Standard parameters have AdvancedFilterFlag locked, so their advanced-filter state
            ' cannot be edited.
            Me.ReadOnly(NameOf(Me.AdvancedFilterFlag)) = DefaultParameterFlag
        End Sub

        Private Sub SetCaptionRequired()
            ' A caption is demanded only when advanced filtering is on, which is also the only
            ' time CaptionText is editable.
            Me.required(NameOf(Me.CaptionText)) = Me.AdvancedFilterFlag
        End Sub

#End Region

    End Class

End Namespace
