' Extends the like-named class in the Generated.NotificationServiceInfo namespace without adding
' state. Each of its four constructors passes its arguments unchanged to the matching base
' constructor. Its one override of InitializeSchema lets the base build the schema and then flags
' the email subject and body fields as Unicode.
Imports System
Imports System.Runtime.Serialization
Imports System.Xml.Serialization
Imports CALNENIX.Common
Imports CALNENIX.API
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.API.Core
Imports CALNENIX.API.BusinessEnumerations
Imports CALNENIX.API.MeetingInfo
Imports CALNENIX.API.Revenue
Imports CALNENIX.SqlObjects
Imports CALNENIX.Server.DataService
Imports CALNENIX.Server.BusinessRules
Imports CALNENIX.API.MediaSettings

Namespace NotificationServiceInfo

    <Serializable()>
    Partial Public Class NotificationserviceNotificationAlternateTemplates
        Inherits CALNENIX.API.Generated.NotificationServiceInfo.NotificationserviceNotificationAlternateTemplates

#Region "Constructors"

        ''' <summary>
        ''' Hands the serialization data and context straight to the base, so restoring field values
        ''' is left wholly to the base class.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

#End Region

#Region "Methods Override"

        Protected Overrides Sub InitializeSchema()
            ' The base call comes first so that the EmailSubject and EmailTemplateBody entries
            ' exist in the schema before they are cast and flagged Unicode. Other fields keep the
            ' base setting.
            MyBase.InitializeSchema()
            ' Schema keys are plain strings, so a field renamed in the base schema is not caught
            ' at compile time, and an entry that is not an IValuePropertyInfo makes CType throw
            ' InvalidCastException.
            CType(Schema("EmailSubject"), IValuePropertyInfo).Unicode = True
            CType(Schema("EmailTemplateBody"), IValuePropertyInfo).Unicode = True
        End Sub

#End Region

    End Class

End Namespace
