''' <summary>抽出 > Excelに保存: the grid goes to the Excel stand-in, which prints it when made visible.</summary>
Public Class ExcelTests

    <Fact>
    Public Sub ExcelExportPrintsCaptionsThenRowsAndLeavesTheWindowUsable()
        Using folder As New TempFolder(), msg As New MsgBoxAnswerer()
            Using frm = ShowMain()
                Connect(frm, msg)
                frm.txtSql.Text = "select empno, ename, comm from emp order by empno"
                frm.ExeSql()

                Dim twrOld = Console.Out
                Dim swrOut As New StringWriter()
                Console.SetOut(swrOut)
                Try
                    frm.mniU04.PerformClick()
                Finally
                    Console.SetOut(twrOld)
                End Try

                ' Column names form the first line. The null commission leaves an empty last cell,
                ' so that line ends in a tab.
                Assert.Equal({"empno" & vbTab & "ename" & vbTab & "comm",
                              "7369" & vbTab & "SMITH" & vbTab,
                              "7499" & vbTab & "ALLEN" & vbTab & "300.5"},
                             swrOut.ToString().Split({Environment.NewLine}, StringSplitOptions.RemoveEmptyEntries))
                ' The main window is enabled again once the export finishes.
                Assert.True(frm.Enabled)
                Assert.Equal("", msg.All)
            End Using
        End Using
    End Sub

End Class
