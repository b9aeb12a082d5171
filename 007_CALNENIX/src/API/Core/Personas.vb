' Holds one security model per organisation and unit pair and hands it out on demand.
Imports CALNENIX.Common

Namespace API.Core
<Serializable()>
Public Class Personas
    Inherits CollectionBase
    Friend Sub New()

    End Sub

    ''' <summary>
    ''' Looks up the pair ignoring case; when absent it creates a model, seeds it from the first
    ''' stored model's UserData passed through Encryption.Decrypt, appends it and returns it, so
    ''' reading can grow the list.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal OrgId As String, ByVal OrgUnitId As String) As PersonaSecurityModel
        Get
            For Each p As PersonaSecurityModel In Me
                If String.Equals(p.OrgId, OrgId, StringComparison.InvariantCultureIgnoreCase) AndAlso String.Equals(p.OrgUnitId, OrgUnitId, StringComparison.InvariantCultureIgnoreCase) Then Return p
            Next

            Dim objP As New PersonaSecurityModel(OrgId, OrgUnitId)

            If Me.List.Count > 0 Then
                objP.SetUserData(Encryption.Decrypt(CType(Me.List(0), PersonaSecurityModel).UserData))
            End If
            Me.List.Add(objP)

            Return objP

        End Get
    End Property

    Public Overloads Sub Clear()
        List.Clear()
    End Sub

End Class

End Namespace
