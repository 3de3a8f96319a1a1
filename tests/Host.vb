Imports System.Reflection
Imports Microsoft.Practices.CompositeUI
Imports TALMEBEX.Infrastructure.Interface

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Starts the host example as the program joins the module, and answers its dialogs.
''' </summary>
Friend Module Host

    ''' <summary>
    ''' Signs the staff person in, loads the module and opens BF PC Setup; prepare may first
    ''' change the root work item's services.
    ''' </summary>
    Function Open(ByVal staff As String, Optional ByVal prepare As Action(Of WorkItem) = Nothing) As MainForm
        Dim shell As New MainForm(staff)
        If prepare IsNot Nothing Then prepare(shell.RootWorkItem)
        shell.Show()
        shell.RootWorkItem.EventTopics("BF PC Setup").Fire(shell, New EventArgs(Of String)("BF PC Setup"))
        Application.DoEvents()
        Return shell
    End Function

    Function View(ByVal shell As MainForm) As BFPCSetupView
        Return shell.RootWorkItem.Workspaces("MainWorkspace").SmartParts.OfType(Of BFPCSetupView)().FirstOrDefault()
    End Function

    Function Presenter(ByVal shell As MainForm) As BFPCSetupViewPresenter
        Return CType(GetType(BFPCSetupView).GetField("_presenter", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(View(shell)), BFPCSetupViewPresenter)
    End Function

    ''' <summary>A field of the shared navigator form, such as its modified labels.</summary>
    Function BaseField(Of T)(ByVal view As BFPCSetupView, ByVal name As String) As T
        Return CType(GetType(TALMEBEX.Infrastructure.Layout.BaseClass_Navigator_Form).GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(view), T)
    End Function

    Function StaffID(ByVal staff As String) As Guid
        Return New TALMEBEX.LoginController.Services.LoginService().GetUserNames().First(Function(p) p.Value = staff).Key
    End Function

    ''' <summary>Moves to the counselor of the staff person of that name.</summary>
    Function MoveTo(ByVal shell As MainForm, ByVal staff As String) As BFPCSetupView
        Dim id As Guid = StaffID(staff)
        View(shell).bsBFPCList.Position = Presenter(shell).Data.cBFPeerCounselorList.FindIndex(Function(c) c.Stfp_ID = id)
        Application.DoEvents()
        Return View(shell)
    End Function

    ''' <summary>Moves to the counselor and opens it with the navigator's Edit.</summary>
    Function EditOf(ByVal shell As MainForm, ByVal staff As String) As BFPCSetupView
        Dim v As BFPCSetupView = MoveTo(shell, staff)
        v.NavigatorControl.btnEdit.PerformClick()
        Application.DoEvents()
        Return v
    End Function

    ''' <summary>The texts in the host's message area.</summary>
    Function Messages(ByVal shell As MainForm) As String()
        Return CType(shell.MessageArea, ListBox).Items.Cast(Of String)().ToArray()
    End Function

    ''' <summary>
    ''' Runs the action and, while it waits in a dialog, picks that item of the dialog's list and
    ''' clicks its button of that text. Returns the dialog's texts (a message box keeps its text in a
    ''' field), or Nothing when none came.
    ''' </summary>
    Function Answer(ByVal button As String, ByVal action As Action, Optional ByVal pick As Integer = -1) As String
        Dim seen As String = Nothing
        Dim timer As New Timer With {.Interval = 200}
        AddHandler timer.Tick, Sub()
                                   For Each dialog As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal).ToArray()
                                       Dim controls As System.Windows.Forms.Control() = All(dialog).ToArray()
                                       If pick >= 0 Then controls.OfType(Of ListBox)().First().SelectedIndex = pick
                                       seen = String.Join(" ", controls.Where(Function(c) TypeOf c IsNot Button).Select(Function(c) c.Text).Concat( _
                                           dialog.GetType().GetFields(BindingFlags.NonPublic Or BindingFlags.Instance).Where(Function(f) f.FieldType Is GetType(String)).Select(Function(f) CStr(f.GetValue(dialog))))) & " " & dialog.Text
                                       CType(controls.First(Function(c) TypeOf c Is Button AndAlso c.Text.Replace("&", "") = button), Button).PerformClick()
                                   Next
                               End Sub
        timer.Start()
        Try
            action()
        Finally
            timer.Dispose()
        End Try
        Return seen
    End Function

    Private Function All(ByVal control As System.Windows.Forms.Control) As IEnumerable(Of System.Windows.Forms.Control)
        Return control.Controls.Cast(Of System.Windows.Forms.Control)().SelectMany(Function(c) {c}.Concat(All(c)))
    End Function

End Module
