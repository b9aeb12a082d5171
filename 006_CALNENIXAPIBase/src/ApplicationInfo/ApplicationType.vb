' Adds editing rules to an application type. Type and PrimaryCode are trimmed, and CodeLength and
' PrimaryCode are checked against the type's Codes when set. Read-only flags follow SystemFlag,
' FixedCodesFlag and AllowImageFlag, and a status change date is stamped during validation.
' Because the checks run in the setters, they see only the Codes loaded at the moment of
' assignment.
Namespace ApplicationInfo
    <Serializable()> _
  Public Class ApplicationType
        Inherits CALNENIX.API.Generated.ApplicationInfo.ApplicationType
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
        Public Overrides Property Type() As String
            Get
                Return MyBase.Type
            End Get
            Set(ByVal value As String)
                MyBase.Type = value.Trim()
            End Set

        End Property

        Public Overrides Property CodeLength() As Integer
            Get
                Return MyBase.CodeLength
            End Get
            Set(ByVal value As Integer)
                MyBase.CodeLength = value
                ' Raises the issue when any existing code is longer than the new length, for
                ' example CodeLength 3 with a code "ABCD"; otherwise removes it.
                InCorrectCodeLength.Assert(ValidateCodeLength(), Me)
            End Set
        End Property

        Public Overrides Property PrimaryCode() As String
            Get
                Return MyBase.PrimaryCode
            End Get
            Set(ByVal value As String)
                MyBase.PrimaryCode = value.Trim()
                ' ValidatePrimaryCode returns True when the code is non-empty and matches no
                ' active code, and that True raises the issue; an empty code removes it.
                AppTypeShouldHaveAValidPrimaryCode.Assert(ValidatePrimaryCode(), Me)
            End Set
        End Property

        Public Overrides Property AllowImageFlag As Boolean
            Get
                Return MyBase.AllowImageFlag
            End Get
            Set(ByVal value As Boolean)
                MyBase.AllowImageFlag = value
                ' Image resize settings are editable only while images are allowed.
                Me.ReadOnly("ImageResizeCode") = Not value
            End Set
        End Property
#End Region
#Region "Methods"

        Public Overrides Sub OnFillComplete()
            MyBase.OnFillComplete()
            ' This class applies the locks only after a load; it does not call SetFieldsReadonly
            ' for a new type.
            SetFieldsReadonly()
        End Sub

        Public Overrides Sub Validate()
            MyBase.Validate()
            ' The read-only flag on StatusChangeDate is lifted only to stamp the server time and
            ' is then restored; on update this happens only when ActiveFlag changed.
            If Me.ObjectState = CALNENIX.Enumerations.BusinessObjectState.NewObject Then
                Me.Schema.Item("StatusChangeDate").IsReadOnly.OnInsert = False
                Me.StatusChangeDate = [Global].App.ServerDateTime
                Me.Schema.Item("StatusChangeDate").IsReadOnly.OnInsert = True
            ElseIf Me.IsPropertyValueChanged("ActiveFlag") Then
                Me.Schema.Item("StatusChangeDate").IsReadOnly.OnUpdate = False
                Me.StatusChangeDate = [Global].App.ServerDateTime
                Me.Schema.Item("StatusChangeDate").IsReadOnly.OnUpdate = True
            End If
        End Sub

        Private Sub SetFieldsReadonly()
            ' System types keep their active state, and fixed-code types keep their code length.
            Me.ReadOnly("ActiveFlag") = SystemFlag
            Me.ReadOnly("CodeLength") = FixedCodesFlag
            Me.ReadOnly("ImageResizeCode") = Not AllowImageFlag
        End Sub

        Private Function ValidateCodeLength() As Boolean
            Dim iIndex As Integer
            Dim bCodeLengthIncorrect As Boolean = False

            ' Stops at the first code longer than CodeLength; an empty Codes list gives False.
            For iIndex = 0 To Me.Codes.Count - 1
                If Me.Codes(iIndex).Code.Length > Me.CodeLength Then
                    bCodeLengthIncorrect = True
                    Exit For
                End If
            Next

            Return bCodeLengthIncorrect
        End Function

        Private Function ValidatePrimaryCode() As Boolean
            Dim iIndex As Integer
            Dim bValidPrimaryCode As Boolean = True

            ' An empty PrimaryCode gives False.
            If PrimaryCode.Length = 0 Then
                bValidPrimaryCode = False
            Else
                For iIndex = 0 To Me.Codes.Count - 1
                    ' The comparison ignores case and skips inactive codes, so "abc" matches an
                    ' active "ABC" but not an inactive one.
                    If Me.Codes(iIndex).ActiveFlag AndAlso PrimaryCode.ToLower = Me.Codes(iIndex).Code.ToLower Then
                        bValidPrimaryCode = False
                        Exit For
                    End If
                Next
            End If

            Return bValidPrimaryCode
        End Function

#End Region

    End Class
End Namespace
