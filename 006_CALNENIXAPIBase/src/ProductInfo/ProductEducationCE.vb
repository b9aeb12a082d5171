' Extends the generated CE credit row so that no two rows in the same collection share a credit
' type and credits are never zero. Both rules are checked on assignment and again in Validate.
' IsCreditTypeValid compares this row with its siblings in the owning collection, using
' ObjectUniqueId and the credit type code.
Option Explicit On
Option Strict On

Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.Common

Namespace ProductInfo

    <Serializable()> _
    Public Class ProductEducationCE
        Inherits CALNENIX.API.Generated.ProductInfo.ProductEducationCE

#Region " Constructors "

        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)

            MyBase.New(info, context)

        End Sub

        Public Sub New()

            MyBase.New()

        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection)

            MyBase.New(Container)

        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)

            MyBase.New(Container, Row)

        End Sub

        Public Sub New(ByVal Schema As ISchema)

            MyBase.New(Schema)

        End Sub

#End Region

#Region "Public Properties"

        Public Overrides Property CECreditTypeCode() As ICode
            Get
                Return MyBase.CECreditTypeCode
            End Get
            Set(ByVal value As ICode)
                MyBase.CECreditTypeCode = value

                'Issue 931 - don't allow two PEC rows with same credit type
                CreditTypeAlreadyExists.Assert(Not IsCreditTypeValid, Me, CECreditTypeCodeString)


            End Set
        End Property

        Public Overrides Property CECredits() As Decimal
            Get
                Return MyBase.CECredits
            End Get
            Set(ByVal value As Decimal)
                MyBase.CECredits = value

                'Issue 931 must not be zero
                InvalidCECreditIssue.Assert(Me, CECredits = 0)

            End Set
        End Property

        Public Overrides Sub OnFillComplete()
            DisableNotifyPropertyChange = True
            MyBase.OnFillComplete()

            ' A loaded row has its credit type locked, and notifications are off while the flag is
            ' set.
            [ReadOnly]("CECreditTypeCode") = True
            DisableNotifyPropertyChange = False
        End Sub


        ''' <summary>
        ''' Repeats both setter checks, so rows that were loaded rather than assigned are checked
        ''' too.
        ''' </summary>
        Public Overrides Sub Validate()
            MyBase.Validate()
            CreditTypeAlreadyExists.Assert(Not IsCreditTypeValid, Me, CECreditTypeCodeString)
            InvalidCECreditIssue.Assert(Me, CECredits = 0)
        End Sub

#End Region

#Region " Private Methods"
        ''' <summary>
        ''' Nothing happens when no child of that name exists.
        ''' </summary>
        Private Sub RefreshChildObject(ByVal ChildObjectName As String)
            If Children.Item(ChildObjectName) IsNot Nothing Then
                Children.Item(ChildObjectName).IsFilled = False
            End If
        End Sub

        ''' <summary>
        ''' Example: rows A and B both carry credit type code X, so reading this on A finds B, which
        ''' has a different unique id, and returns False. An empty code on either side never
        ''' conflicts, and a row never matches itself.
        ''' </summary>
        Public Overrides ReadOnly Property IsCreditTypeValid() As Boolean
            Get
                ' The row is assumed to sit in an IProductEducationCEs collection, because every
                ' sibling comparison runs over the container.
                Dim objCEs As CALNENIX.API.ProductInfo.IProductEducationCEs = CType(Me.Container, CALNENIX.API.ProductInfo.IProductEducationCEs)

                For Each objCE As CALNENIX.API.ProductInfo.IProductEducationCE In objCEs
                    If Not Utilities.StringsEqual(ObjectUniqueId.ToString, objCE.ObjectUniqueId.ToString) AndAlso _
                                objCE.CECreditTypeCodeString.Length > 0 AndAlso CECreditTypeCodeString.Length > 0 AndAlso _
                                Utilities.StringsEqual(objCE.CECreditTypeCodeString, CECreditTypeCodeString) Then

                        Return False
                    End If
                Next

                Return True
            End Get
        End Property

#End Region

    End Class

End Namespace
