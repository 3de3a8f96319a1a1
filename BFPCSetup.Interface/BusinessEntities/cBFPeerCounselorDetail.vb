Namespace BusinessEntities

    ''' <summary>
    ''' One BF PC period of a counselor: effective from EffectiveDt until its DeactivationDt.
    ''' </summary>
    Public Class cBFPeerCounselorDetail
        Inherits cBusinessEntity

        Public Sub New()
            MyBase.New(False)
        End Sub

        ''' <summary>A new period has its own ID and is effective today.</summary>
        Public Sub New(ByVal isNew As Boolean)
            MyBase.New(isNew)
            If isNew Then
                ID = Guid.NewGuid()
                EffectiveDt = Date.Today
            End If
        End Sub

        Public Property ID As Guid
        Public Property BFPeerCounselor_ID As Guid
        Public Property EffectiveDt As Date
        Public Property DeactivationDt As Date?
        Public Property InsertStfpID As Guid
        Public Property InsertDt As Date
        Public Property ModifyStfpID As Guid
        Public Property ModifyDt As Date
        Public Property ModifiedUserName As String
        Public Property ModifiedDate As String

    End Class
End Namespace
