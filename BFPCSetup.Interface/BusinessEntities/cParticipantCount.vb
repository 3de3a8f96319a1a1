Namespace BusinessEntities

    ''' <summary>How many participants are assigned to a counselor.</summary>
    Public Class cParticipantCount
        Inherits cBusinessEntity

        Public Sub New()
            MyBase.New(False)
        End Sub

        Public Property BFPC_ID As Guid
        Public Property ParticipantCountMember As Integer

    End Class
End Namespace
