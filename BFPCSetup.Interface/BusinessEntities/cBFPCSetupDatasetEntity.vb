Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

Namespace BusinessEntities

    ''' <summary>The counselors that BF PC Setup shows and saves.</summary>
    Public Class cBFPCSetupDatasetEntity

        Public Property cBFPeerCounselorList As New ClientList(Of cBFPeerCounselor)

        ''' <summary>
        ''' Drops the counselors that are neither new nor changed and have no new or changed
        ''' history row, so that only what changed is saved.
        ''' </summary>
        Public Sub RemoveUnchanged()
            cBFPeerCounselorList.RemoveAll(Function(c) Not (c.isNew OrElse c.isChanged OrElse _
                c.cBFPeerCounselorDetailList.Exists(Function(d) d.isNew OrElse d.isChanged)))
        End Sub

    End Class
End Namespace
