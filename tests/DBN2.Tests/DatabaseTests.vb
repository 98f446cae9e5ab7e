''' <summary>
''' Connecting, the object lists, SELECT into the grid, CSV and disconnecting, against the database
''' stand-in that stubs/start-db.sh starts.
''' </summary>
Public Class DatabaseTests

    <Fact>
    Public Sub LoginShowsServerValuesAndWrongPasswordIsRefused()
        Using folder As New TempFolder(), msg As New MsgBoxAnswerer()
            Using frm = ShowMain()
                ' The handler fills the login dialog with a bad password for the demo user and
                ' then closes the dialog.
                msg.Dialog = Sub(dlg)
                                 FillLogin(dlg, DEMO_USER, "wrong", DEMO_HOST)
                                 dlg.Close()
                             End Sub
                frm.mniD01.PerformClick()
                Assert.False(gclsDBSession.P_DbStatus)
                ' The server's SQLSTATE for a failed password check reaches the message text, and
                ' the stub maps its class 28 to DB_SEC_E_AUTH_FAILED.
                Assert.Contains("28P01", msg.All)
                Assert.True(String.IsNullOrEmpty(frm.bar_pVersion.Text))

                Connect(frm, msg)
                ' The version text comes from the server, and the database and user names are
                ' shown in upper case.
                Assert.StartsWith("PostgreSQL", frm.bar_pVersion.Text)
                Assert.Equal("DEMO", frm.bar_pDBName.Text)
                Assert.Equal("DEMO", frm.bar_pUName.Text)
                Assert.True(frm.mniU01.Enabled)

                ' Disconnecting clears the status bar and disables mniU01 again, the reverse of
                ' the connect step.
                frm.mniD02.PerformClick()
                Assert.False(gclsDBSession.P_DbStatus)
                Assert.True(String.IsNullOrEmpty(frm.bar_pVersion.Text))
                Assert.False(frm.mniU01.Enabled)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub TableListShowsTheUsersTablesAndTheFirstTablesColumnsInOrder()
        Using folder As New TempFolder(), msg As New MsgBoxAnswerer()
            Using frm = ShowMain()
                Connect(frm, msg)
                frm.ShowTableList()
                ' Tables are listed in name order, and the columns of the first table, DEPT, are
                ' shown at once.
                Assert.Equal({"DEPT", "EMP"}, frm.lstTable.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text))
                Assert.Equal({"DEPTNO", "DNAME", "LOC"}, frm.lstColumn.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text))
                Assert.Equal("", msg.All)

                frm.tabTool.SelectedTab = frm.tabObjects
                frm.lstTable.Items(1).Selected = True
                ' The EMP columns follow the table's definition order, not alphabetical order.
                Assert.Equal({"EMPNO", "ENAME", "JOB", "SAL", "COMM", "HIREDATE", "DEPTNO"}, frm.lstColumn.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text))

                ' A click on a table after the server has ended the connection reports it and ends the session.
                EndServerSession()
                ' EMP is deselected first so that selecting DEPT is a fresh selection change. That
                ' change runs on the broken connection and leads to exactly two message boxes and
                ' a closed session.
                frm.lstTable.Items(1).Selected = False
                frm.lstTable.Items(0).Selected = True
                Assert.Equal(2, msg.Texts.Count)
                Assert.False(gclsDBSession.P_DbStatus)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub SelectFillsTheGridWithValuesAndTypes()
        Using folder As New TempFolder(), msg As New MsgBoxAnswerer()
            Using frm = ShowMain()
                Connect(frm, msg)
                ' Leading blanks and a line break inside the statement still let it run as a
                ' select.
                frm.txtSql.Text = "  select empno, ename, job, sal, comm, hiredate" & vbCrLf & "from emp order by empno"
                frm.ExeSql()
                Assert.Equal("", msg.All)

                Dim dt = DirectCast(frm.grdSql.DataSource, DataTable)
                Assert.Equal(2, dt.Rows.Count)
                ' Numeric columns arrive as Decimal, text and padded char as String, and the
                ' timestamp as DateTime, in line with the stub's GetDataTypeName mapping.
                Assert.Equal({GetType(Decimal), GetType(String), GetType(String), GetType(Decimal), GetType(Decimal), GetType(DateTime)},
                             dt.Columns.Cast(Of DataColumn)().Select(Function(c) c.DataType))
                Assert.Equal(7369D, CDec(dt.Rows(0)("empno")))
                Assert.Equal("SMITH", dt.Rows(0)("ename"))
                ' job comes back as padded char, so it is trimmed before the comparison.
                Assert.Equal("CLERK", CStr(dt.Rows(0)("job")).Trim())
                Assert.Equal(800D, CDec(dt.Rows(0)("sal")))
                ' The missing commission stays DBNull in the grid; it is not turned into zero or
                ' an empty string.
                Assert.Equal(DBNull.Value, dt.Rows(0)("comm"))
                Assert.Equal(300.5D, CDec(dt.Rows(1)("comm")))
                Assert.Equal(#2/20/1981 9:30:00 AM#, CDate(dt.Rows(1)("hiredate")))
                Assert.True(frm.grdSql.ReadOnly)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub OnlyPlainSelectsAreRun()
        Using folder As New TempFolder(), msg As New MsgBoxAnswerer()
            Using frm = ShowMain()
                Connect(frm, msg)
                ' An empty statement gives 9011. Both a delete and a select ... for update give
                ' 9021, and neither one reaches the grid.
                frm.txtSql.Text = ""
                frm.ExeSql()
                frm.txtSql.Text = "delete from emp"
                frm.ExeSql()
                frm.txtSql.Text = "select * from dept for update"
                frm.ExeSql()
                Assert.Equal(3, msg.Texts.Count)
                Assert.Contains("9011", msg.Texts(0))
                Assert.Contains("9021", msg.Texts(1))
                Assert.Contains("9021", msg.Texts(2))
                Assert.Null(frm.grdSql.DataSource)

                ' The refusals leave the session usable, so a plain select right after them fills
                ' the grid.
                frm.txtSql.Text = "select * from emp"
                frm.ExeSql()
                Assert.Equal(2, DirectCast(frm.grdSql.DataSource, DataTable).Rows.Count)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub MissingTableShowsAnErrorAndKeepsTheSession()
        Using folder As New TempFolder(), msg As New MsgBoxAnswerer()
            Using frm = ShowMain()
                Connect(frm, msg)
                frm.txtSql.Text = "select * from no_such_table"
                frm.ExeSql()
                ' The missing table shows the server's SQLSTATE 42P01, which the stub maps to
                ' DB_E_NOTABLE, yet the session stays open and the next query works.
                Assert.Contains("42P01", msg.All)
                Assert.True(gclsDBSession.P_DbStatus)

                frm.txtSql.Text = "select * from dept"
                frm.ExeSql()
                Assert.Equal(2, DirectCast(frm.grdSql.DataSource, DataTable).Rows.Count)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub LostConnectionEndsTheSession()
        Using folder As New TempFolder(), msg As New MsgBoxAnswerer()
            Using frm = ShowMain()
                Connect(frm, msg)
                EndServerSession()

                frm.txtSql.Text = "select * from dept"
                ' Unlike the missing table, a query on the ended connection gives two messages and
                ' resets the session, the status bar and the menu, as a disconnect does.
                frm.ExeSql()
                Assert.Equal(2, msg.Texts.Count)
                Assert.False(gclsDBSession.P_DbStatus)
                Assert.True(String.IsNullOrEmpty(frm.bar_pVersion.Text))
                Assert.False(frm.mniU01.Enabled)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub CsvWritesRowsWithEachDelimiter()
        Using folder As New TempFolder(), msg As New MsgBoxAnswerer()
            Using frm = ShowMain()
                Connect(frm, msg)
                Dim strSql = "select empno, ename, comm from emp order by empno"
                ' This covers no delimiter, a double quote and a single quote.
                For Each strDelimiter In {"", """", "'"}
                    ' Appending a space keeps Asc from failing on the empty string. The first
                    ' character picks the name: out32.csv, out34.csv and out39.csv.
                    Dim strFile = Path.Combine(folder.Path, "out" & Asc(strDelimiter & " ") & ".csv")
                    Dim objExe As New ExeOLE()
                    Dim rdr = objExe.ExeSql(strSql, gclsDBSession.oraConn)
                    objExe.csvSql(rdr, strFile, strDelimiter)
                    rdr.Close()
                    Dim q = strDelimiter
                    ' The null commission is written as two delimiters with nothing between them,
                    ' so with no delimiter the line ends in a comma. 300.5 keeps no trailing
                    ' zeros.
                    Assert.Equal({q & "7369" & q & "," & q & "SMITH" & q & "," & q & q,
                                  q & "7499" & q & "," & q & "ALLEN" & q & "," & q & "300.5" & q},
                                 File.ReadAllLines(strFile))
                Next
                Assert.Equal(3, msg.Texts.FindAll(Function(t) t.Contains("ファイル作成が完了しました")).Count)

                ' A value that does not fit a Decimal stops the export; the file is closed all the same.
                Dim strBad = Path.Combine(folder.Path, "bad.csv")
                Dim objBad As New ExeOLE()
                ' Decimal tops out near 7.9e28, so 1e40 cannot be converted. The last message then
                ' names the CSV export.
                Dim rdrBad = objBad.ExeSql("select ename, 1e40 from emp", gclsDBSession.oraConn)
                objBad.csvSql(rdrBad, strBad, "")
                rdrBad.Close()
                Assert.Contains("CSV出力", msg.Texts.Last())
                ' Opening with FileShare.None throws if any handle to the file is still open, so
                ' this empty block is the check that the file was closed.
                Using fs As New FileStream(strBad, FileMode.Open, FileAccess.ReadWrite, FileShare.None)
                End Using
            End Using
        End Using
    End Sub

End Class
