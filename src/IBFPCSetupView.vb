' Contract letting callers load a cBFPeerCounselor into a setup view by Guid, control its editing,
' and read the bound item back.
Imports TALMEBEX.BFPCSetup.Interface
Imports TALMEBEX.Infrastructure.Library
Imports System.Windows.Forms

Public Interface IBFPCSetupView
    Sub SetFocus()
    Sub MakeReadOnly(ByVal value As Boolean)
    Sub BindData(ByVal newID As Guid)
    Sub PrepareToClose()

    ReadOnly Property CurrentBoundItem() As BusinessEntities.cBFPeerCounselor
End Interface
