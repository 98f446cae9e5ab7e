Imports System.Reflection

' The program works on files in the current folder and on shared globals, so tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' A temporary current folder holding a copy of the shipped licence file, as the program's own
''' output folder does. The previous folder is restored on Dispose.
''' </summary>
Public NotInheritable Class TempFolder
    Implements IDisposable

    Public ReadOnly Path As String
    Private ReadOnly mstrOld As String = Environment.CurrentDirectory

    Public Sub New()
        Path = IO.Path.Combine(IO.Path.GetTempPath(), "dbn2-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Path)
        File.Copy(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, LICENSE_FILE_NAME), IO.Path.Combine(Path, LICENSE_FILE_NAME))
        Environment.CurrentDirectory = Path
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If gclsDBSession.P_DbStatus Then gclsDBSession.ExitSession()
        Environment.CurrentDirectory = mstrOld
        Directory.Delete(Path, True)
    End Sub
End Class

''' <summary>
''' Answers the dialogs that the code under test shows modally: a WinForms timer ticks inside the
''' dialog's modal loop. A message box has its title and text recorded and is closed with the next
''' queued answer (OK when none is queued; None presses Enter, which answers with the focused
''' button, else the accept button); any other modal form is handed to Dialog once.
''' </summary>
Public NotInheritable Class MsgBoxAnswerer
    Implements IDisposable

    Public ReadOnly Texts As New List(Of String)
    Public ReadOnly Answers As New Queue(Of DialogResult)
    Public Dialog As Action(Of Form)
    Private ReadOnly mlstSeen As New List(Of Form)
    Private WithEvents mtimTick As New Timer With {.Interval = 20}

    Public Sub New(ParamArray answers() As DialogResult)
        For Each a In answers
            Me.Answers.Enqueue(a)
        Next
        mtimTick.Start()
    End Sub

    Public ReadOnly Property All As String
        Get
            Return String.Join(vbLf, Texts)
        End Get
    End Property

    Private Sub mtimTick_Tick(sender As Object, e As EventArgs) Handles mtimTick.Tick
        For Each frm As Form In Application.OpenForms.Cast(Of Form)().ToArray()
            If Not frm.Visible OrElse mlstSeen.Contains(frm) Then Continue For
            If frm.GetType().Name = "MessageBoxForm" Then
                mlstSeen.Add(frm)
                Dim text = CStr(frm.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(frm))
                Texts.Add(frm.Text & ": " & text)
                Dim answer = If(Answers.Count > 0, Answers.Dequeue(), DialogResult.OK)
                If answer = DialogResult.None Then
                    DirectCast(If(frm.ActiveControl, frm.AcceptButton), IButtonControl).PerformClick()
                Else
                    frm.DialogResult = answer
                End If
                Exit For
            ElseIf frm.Modal AndAlso Dialog IsNot Nothing Then
                mlstSeen.Add(frm)
                ' Run after this tick returns, so that the timer still ticks in the boxes it shows.
                Dim act = Dialog
                frm.BeginInvoke(Sub() act(frm))
                Exit For
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        mtimTick.Stop()
        mtimTick.Dispose()
    End Sub
End Class

Public Module FormSupport

    ''' <summary>Creates and shows the main window as Main does, so its Load runs.</summary>
    Public Function ShowMain() As frmMain
        Dim frm As New frmMain()
        frm.Show()
        Application.DoEvents()
        Return frm
    End Function

    ' The demo user of stubs/start-db.sh, on this machine.
    Public Const DEMO_USER As String = "demo"
    Public Const DEMO_PASSWORD As String = "demo_pw"
    Public Const DEMO_HOST As String = "localhost/demo"

    ''' <summary>Fills the login dialog and presses 接続, as a user does.</summary>
    Public Sub FillLogin(dlg As Form, strUser As String, strPassword As String, strHost As String)
        Dim login = DirectCast(dlg, frmLogin)
        login.txtUname.Text = strUser
        login.txtPasswd.Text = strPassword
        login.txtHName.Text = strHost
        login.btnOK.PerformClick()
    End Sub

    ''' <summary>The server ends the program's connection, as when it is restarted.</summary>
    Public Sub EndServerSession()
        Using conOther As New Npgsql.NpgsqlConnection("Host=localhost;Database=demo;Username=" & DEMO_USER & ";Password=" & DEMO_PASSWORD & ";Pooling=false")
            conOther.Open()
            Using cmd As New Npgsql.NpgsqlCommand("select pg_terminate_backend(pid) from pg_stat_activity where usename = current_user and pid <> pg_backend_pid()", conOther)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>Connects the main window through データベース > 接続... and the login dialog.</summary>
    Public Sub Connect(frm As frmMain, msg As MsgBoxAnswerer)
        msg.Dialog = Sub(dlg) FillLogin(dlg, DEMO_USER, DEMO_PASSWORD, DEMO_HOST)
        frm.mniD01.PerformClick()
        msg.Dialog = Nothing
        Assert.True(gclsDBSession.P_DbStatus, msg.All)
    End Sub

End Module
