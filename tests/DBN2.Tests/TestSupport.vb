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
        Environment.CurrentDirectory = mstrOld
        Directory.Delete(Path, True)
    End Sub
End Class

''' <summary>
''' Answers the message boxes that the code under test shows: a WinForms timer ticks inside the
''' box's modal loop, records its text and closes it with the next answer (OK when none is queued).
''' </summary>
Public NotInheritable Class MsgBoxAnswerer
    Implements IDisposable

    Public ReadOnly Texts As New List(Of String)
    Public ReadOnly Answers As New Queue(Of DialogResult)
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
        For Each frm As Form In Application.OpenForms
            If frm.GetType().Name = "MessageBoxForm" AndAlso frm.Visible Then
                Dim text = CStr(frm.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(frm))
                Texts.Add(frm.Text & ": " & text)
                frm.DialogResult = If(Answers.Count > 0, Answers.Dequeue(), DialogResult.OK)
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

End Module
