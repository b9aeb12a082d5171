' Extends the generated qualification detail row with cascading clears and lookup filtering.
' Changing the section empties both the code and subcode columns, and changing the code empties
' the subcode, so a stale child code is not kept after its parent changes. A new detail copies its
' product, date, batch and customer fields from a qualification master parent. Newly built and
' freshly loaded rows both set the OPTION_1 parameter of their two section lookups to the master's
' audit agency code.
Imports CALNENIX.API.SubscriptionInfo
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.Common
Namespace SubscriptionInfo
    <Serializable()> _
    Public Class SubscriptionQualDetail
        Inherits CALNENIX.API.Generated.SubscriptionInfo.SubscriptionQualDetail

        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal _
            context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub
        Public Sub New()
            MyBase.New()
        End Sub
        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub
        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, _
            ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub
        Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
            MyBase.New(Schema)
        End Sub
        Public Overrides Property QualificationSection() As ICode
            Get
                Return MyBase.QualificationSection
            End Get
            Set(ByVal value As ICode)
                ' Old and new values are compared as code strings. The dependent columns are
                ' written on SourceRow directly, so their property setters do not run.
                Dim oldValue As String = MyBase.QualificationSectionString
                MyBase.QualificationSection = value
                If Not Utilities.StringsEqual(oldValue, MyBase.QualificationSectionString) Then
                    Me.SourceRow("QUALIFICATION_SECTION_CODE") = DBNull.Value
                    Me.SourceRow("QUALIFICATION_SECTION_SUBCODE") = DBNull.Value
                End If
            End Set
        End Property
        Public Overrides Property QualificationSectionCode() As ICode
            Get
                Return MyBase.QualificationSectionCode
            End Get
            Set(ByVal value As ICode)
                ' Only the subcode depends on the section code; the section itself is left as it
                ' is.
                Dim oldValue As String = MyBase.QualificationSectionCodeString
                MyBase.QualificationSectionCode = value
                If Not Utilities.StringsEqual(oldValue, MyBase.QualificationSectionCodeString) Then
                    Me.SourceRow("QUALIFICATION_SECTION_SUBCODE") = DBNull.Value
                End If
            End Set
        End Property
        ''' <summary>
        ''' override to perform any property initialization required by the business object
        ''' </summary>
        Public Overrides Sub SetDefaults()
            Call MyBase.SetDefaults()
            ' Defaults are copied only when the parent is a qualification master. The CLng, CDate,
            ' CStr and CInt conversions throw if one of these parent columns holds DBNull.
            If Me.ParentObject IsNot Nothing Then
                If TypeOf Me.ParentObject Is ISubscriptionQualMaster Then
                    Me.ProductId = CLng(Me.ParentObject.SourceRow("product_id"))
                    Me.QualificationDate = CDate(Me.ParentObject.SourceRow("Qualification_Date"))
                    QualificationBatch = CStr(Me.ParentObject.SourceRow("Qualification_Batch"))
                    Me.MasterCustomerId = CStr(Me.ParentObject.SourceRow("Master_Customer_Id"))
                    Me.SubCustomerId = CInt(Me.ParentObject.SourceRow("Sub_Customer_Id"))
                End If
            End If
        End Sub
        ''' <summary>
        ''' Both OnFillComplete and BuildRow reapply the lookup filter, so loaded rows and new rows
        ''' each get it.
        ''' </summary>
        Public Overrides Sub OnFillComplete()
            Call MyBase.OnFillComplete()
            Call SetSubscriptionQualDetailTypeCode()
        End Sub
        Protected Overrides Sub BuildRow()
            Call MyBase.BuildRow()
            Call SetSubscriptionQualDetailTypeCode()
        End Sub

        ''' <summary>
        ''' Set SubscriptionQualDetailTypeCode Code
        ''' </summary>
        Public Overrides Sub SetSubscriptionQualDetailTypeCode()
            ' When there is no master info, or its agency code string is empty, each OPTION_1
            ' parameter keeps whatever value it already had.
            Dim strAuditAgencyCode = String.Empty
            If Not SubscriptionQualMasterInfo Is Nothing Then
                strAuditAgencyCode = SubscriptionQualMasterInfo.AuditAgencyCodeString
                If String.IsNullOrEmpty(strAuditAgencyCode) = False Then
                    CType(Schema.Item("QualificationSection"), CodePropertyInfo).Parameters("OPTION_1").Value = strAuditAgencyCode
                    CType(Schema.Item("QualificationSectionCode"), CodePropertyInfo).Parameters("OPTION_1").Value = strAuditAgencyCode
                End If
            End If
        End Sub

    End Class
End Namespace
