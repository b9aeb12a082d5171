' Extends the generated broadcast class so that setting any of the ten code-valued fax sender and
' recipient properties also copies the chosen code's text into a matching plain field, keeping the
' two in step. Getters just return the base value. Each setter stores into the base before reading
' back, so the mirrored text always comes from what the base kept. A separate method fills the
' cover sheet and global header from the first broadcast configured for the current organization
' unit in the application cache. Constructors only forward to the base.
Imports System.Data
Imports CALNENIX.API.Core

Namespace MarketingInfo
<Serializable()>
Public Class MarketingMailBroadcast

    Inherits CALNENIX.API.Generated.MarketingInfo.MarketingMailBroadcast

#Region " Constructor "

    ''' <summary>
    ''' Needed by the Serializable attribute to rebuild an instance from a serialized stream.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo,
                                ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

    Public Sub New()
        MyBase.New()

    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection)
        MyBase.New(Container)
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection,
                                ByVal Row As DataRow)
        MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As ISchema)
        MyBase.New(Schema)

    End Sub


#End Region


    ''' <summary>
    ''' The five FaxFrom properties, numbered 1 to 5, each pair with the FaxFromField of the same
    ''' number. The five FaxTo properties below follow the same pattern with FaxToField1 to
    ''' FaxToField5.
    ''' </summary>
    Public Overrides Property FaxFromAPIPropertyName1 As ICode
        Get
            Return MyBase.FaxFromAPIPropertyName1
        End Get
        Set(value As ICode)
            ' The base is assigned first because the next lines read the value back through the
            ' property getter rather than from the parameter.
            MyBase.FaxFromAPIPropertyName1 = value
            ' VB string equality treats Nothing as equal to "", so a code whose Code is Nothing
            ' takes this branch and the field becomes "" rather than Nothing. For example, Code
            ' "ABC" copies "ABC", while Code Nothing stores "".
            If Me.FaxFromAPIPropertyName1.Code = "" Then
                FaxFromField1 = ""
            Else
                FaxFromField1 = Me.FaxFromAPIPropertyName1.Code
            End If
        End Set
    End Property

    Public Overrides Property FaxFromAPIPropertyName2 As ICode
        Get
            Return MyBase.FaxFromAPIPropertyName2
        End Get
        Set(value As ICode)
            MyBase.FaxFromAPIPropertyName2 = value
            If Me.FaxFromAPIPropertyName2.Code = "" Then
                FaxFromField2 = ""
            Else
                FaxFromField2 = Me.FaxFromAPIPropertyName2.Code
            End If
        End Set
    End Property

    Public Overrides Property FaxFromAPIPropertyName3 As ICode
        Get
            Return MyBase.FaxFromAPIPropertyName3
        End Get
        Set(value As ICode)
            MyBase.FaxFromAPIPropertyName3 = value
            If Me.FaxFromAPIPropertyName3.Code = "" Then
                FaxFromField3 = ""
            Else
                FaxFromField3 = Me.FaxFromAPIPropertyName3.Code
            End If
        End Set
    End Property

    Public Overrides Property FaxFromAPIPropertyName4 As ICode
        Get
            Return MyBase.FaxFromAPIPropertyName4
        End Get
        Set(value As ICode)
            MyBase.FaxFromAPIPropertyName4 = value
            If Me.FaxFromAPIPropertyName4.Code = "" Then
                FaxFromField4 = ""
            Else
                FaxFromField4 = Me.FaxFromAPIPropertyName4.Code
            End If
        End Set
    End Property

    Public Overrides Property FaxFromAPIPropertyName5 As ICode
        Get
            Return MyBase.FaxFromAPIPropertyName5
        End Get
        Set(value As ICode)
            MyBase.FaxFromAPIPropertyName5 = value
            If Me.FaxFromAPIPropertyName5.Code = "" Then
                FaxFromField5 = ""
            Else
                FaxFromField5 = Me.FaxFromAPIPropertyName5.Code
            End If
        End Set
    End Property

    ''' <summary>
    ''' Recipient counterpart of the FaxFrom group: the chosen code's text is mirrored into
    ''' FaxToField1, and a missing code is stored as "".
    ''' </summary>
    Public Overrides Property FaxToAPIPropertyName1 As ICode
        Get
            Return MyBase.FaxToAPIPropertyName1
        End Get
        Set(value As ICode)
            MyBase.FaxToAPIPropertyName1 = value
            If Me.FaxToAPIPropertyName1.Code = "" Then
                FaxToField1 = ""
            Else
                FaxToField1 = Me.FaxToAPIPropertyName1.Code
            End If
        End Set
    End Property

    Public Overrides Property FaxToAPIPropertyName2 As ICode
        Get
            Return MyBase.FaxToAPIPropertyName2
        End Get
        Set(value As ICode)
            MyBase.FaxToAPIPropertyName2 = value
            If Me.FaxToAPIPropertyName2.Code = "" Then
                FaxToField2 = ""
            Else
                FaxToField2 = Me.FaxToAPIPropertyName2.Code
            End If
        End Set
    End Property

    Public Overrides Property FaxToAPIPropertyName3 As ICode
        Get
            Return MyBase.FaxToAPIPropertyName3
        End Get
        Set(value As ICode)
            MyBase.FaxToAPIPropertyName3 = value
            If Me.FaxToAPIPropertyName3.Code = "" Then
                FaxToField3 = ""
            Else
                FaxToField3 = Me.FaxToAPIPropertyName3.Code
            End If
        End Set
    End Property

    Public Overrides Property FaxToAPIPropertyName4 As ICode
        Get
            Return MyBase.FaxToAPIPropertyName4
        End Get
        Set(value As ICode)
            MyBase.FaxToAPIPropertyName4 = value
            If Me.FaxToAPIPropertyName4.Code = "" Then
                FaxToField4 = ""
            Else
                FaxToField4 = Me.FaxToAPIPropertyName4.Code
            End If
        End Set
    End Property

    Public Overrides Property FaxToAPIPropertyName5 As ICode
        Get
            Return MyBase.FaxToAPIPropertyName5
        End Get
        Set(value As ICode)
            MyBase.FaxToAPIPropertyName5 = value
            If Me.FaxToAPIPropertyName5.Code = "" Then
                FaxToField5 = ""
            Else
                FaxToField5 = Me.FaxToAPIPropertyName5.Code
            End If
        End Set
    End Property

    ''' <summary>
    ''' Overwrites both fax values on this instance with organization-unit defaults, whatever they
    ''' held before.
    ''' </summary>
    Public Overrides Sub DefaultFaxCoverSheetGlobalHeader()


        ' The organization unit is looked up in the application cache by the business context's
        ' OrgId and OrgUnitId, and only its first Broadcasts entry is used, so that unit needs at
        ' least one configured broadcast.
        Me.FaxCoverSheet = CachedApplicationData.ApplicationDataCache.ApplicationOrganizationUnit(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId).Broadcasts(0).FaxCoverSheet
        ' Repeats the same cache lookup for the header, so both values come from the same first
        ' broadcast entry as long as the cache does not change between the two lines.
        Me.FaxGlobalHeader = CachedApplicationData.ApplicationDataCache.ApplicationOrganizationUnit(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId).Broadcasts(0).FaxGlobalHeader


    End Sub

End Class

End Namespace
