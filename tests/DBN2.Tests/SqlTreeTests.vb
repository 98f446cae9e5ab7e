Imports System.Reflection

''' <summary>The SQL一覧 tab: the tree of saved SQL statements in SQLList.xml.</summary>
Public Class SqlTreeTests

    ' Makes a folder under the root and an SQL entry inside it, through the 編集 menu.
    Private Shared Function MakeFolderWithSql(frm As frmMain) As TreeNode
        ' The root is selected so the new folder lands directly under it; the index paths used
        ' below assume that folder is the root's first child.
        frm.trvSql.SelectedNode = frm.trvSql.Nodes(0)
        frm.mniE011.PerformClick()
        ' The new folder is selected before the second menu so the SQL entry becomes its child,
        ' found at root, folder, first child.
        frm.trvSql.SelectedNode = frm.trvSql.Nodes(0).Nodes(0)
        frm.mnsNewFile.PerformClick()
        Return frm.trvSql.Nodes(0).Nodes(0).Nodes(0)
    End Function

    ' Renames the selected node the way F2 does: the edit box is filled and the edit ended.
    Private Shared Sub Rename(frm As frmMain, node As TreeNode, strTitle As String)
        frm.trvSql.SelectedNode = node
        frm.mnsRename.PerformClick()
        ' If the menu did not put the node into label editing, there is no edit box to fill, so
        ' the node keeps its text and the helper returns.
        If Not node.IsEditing Then Exit Sub
        ' The label edit box is a child control of the tree view; filling it and then calling
        ' EndEdit(False), which does not cancel, ends the edit as if the user had typed strTitle
        ' and accepted it.
        For Each ctl As Control In frm.trvSql.Controls
            If TypeOf ctl Is TextBox Then ctl.Text = strTitle
        Next
        node.EndEdit(False)
    End Sub

    <Fact>
    Public Sub FolderAndSqlEntryAreMadeOverwrittenAndReadBack()
        ' The answerer replies Yes to the first message box, which is the update confirmation
        ' checked below.
        Using folder As New TempFolder(), msg As New MsgBoxAnswerer(DialogResult.Yes)
            Using frm = ShowMain()
                Dim sql = MakeFolderWithSql(frm)
                Assert.Equal(NEWFOLDERNAME, frm.trvSql.Nodes(0).Nodes(0).Text)
                Assert.Equal(NEWSQLNAME, sql.Text)

                frm.trvSql.SelectedNode = sql
                frm.txtKaisetsu.Text = "outline"
                frm.txtSql.Text = "SELECT * FROM demo"
                frm.mniE05.PerformClick()
                Assert.Contains("SQL文を更新します", msg.All)

                ' The root shows an empty SQL box, so seeing the text again after reselecting the
                ' entry shows it came from the stored entry, not from the text still in the box.
                frm.trvSql.SelectedNode = frm.trvSql.Nodes(0)
                Assert.Equal("", frm.txtSql.Text)
                frm.trvSql.SelectedNode = sql
                Assert.Equal("outline", frm.txtKaisetsu.Text)
                Assert.Equal("SELECT * FROM demo", frm.txtSql.Text)
            End Using
            ' A second main window builds the tree again from the file, so this part shows that
            ' the folder, entry and texts were written out.
            Using frm = ShowMain()
                Dim sql = frm.trvSql.Nodes(0).Nodes(0).Nodes(0)
                Assert.Equal(NEWSQLNAME, sql.Text)
                frm.trvSql.SelectedNode = sql
                Assert.Equal("outline", frm.txtKaisetsu.Text)
                Assert.Equal("SELECT * FROM demo", frm.txtSql.Text)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub RenameRefusesSlashesAndTheRoot()
        ' No answers are queued, so every message box is closed with OK.
        Using folder As New TempFolder(), msg As New MsgBoxAnswerer()
            Using frm = ShowMain()
                Dim sql = MakeFolderWithSql(frm)
                ' Both forward and back slashes are refused, each with a message containing 9032,
                ' and the entry's title stays unchanged.
                Rename(frm, sql, "a/b")
                Rename(frm, sql, "a\b")
                Assert.Equal(2, msg.Texts.FindAll(Function(t) t.Contains("9032")).Count)
                Assert.Equal(NEWSQLNAME, sql.Text)

                Rename(frm, sql, "renamed")
                Assert.Equal("renamed", sql.Text)

                ' The root keeps ATTRIBUTEROOTSQLTITLENAME both now and after the window is
                ' reopened.
                Rename(frm, frm.trvSql.Nodes(0), "root")
                Assert.Equal(ATTRIBUTEROOTSQLTITLENAME, frm.trvSql.Nodes(0).Text)
            End Using
            Using frm = ShowMain()
                Assert.Equal("renamed", frm.trvSql.Nodes(0).Nodes(0).Nodes(0).Text)
                Assert.Equal(ATTRIBUTEROOTSQLTITLENAME, frm.trvSql.Nodes(0).Text)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub DeleteRefusesTheRootAndAsksBeforeRemovingAnEntry()
        ' Answers are used in order: OK closes the refusal for the root, No declines the first
        ' delete, None presses Enter for the second and Yes confirms the third.
        Using folder As New TempFolder(), msg As New MsgBoxAnswerer(DialogResult.OK, DialogResult.No, DialogResult.None, DialogResult.Yes)
            Using frm = ShowMain()
                Dim sql = MakeFolderWithSql(frm)
                Dim fld = frm.trvSql.Nodes(0).Nodes(0)

                frm.trvSql.SelectedNode = frm.trvSql.Nodes(0)
                frm.mnsDel.PerformClick()
                Assert.Contains("9033", msg.All)

                frm.trvSql.SelectedNode = sql
                frm.mniE02.PerformClick()
                Assert.Equal(1, fld.Nodes.Count)

                ' Enter answers No, the default button of the question.
                frm.trvSql.SelectedNode = sql
                frm.mniE02.PerformClick()
                Assert.Equal(1, fld.Nodes.Count)

                frm.trvSql.SelectedNode = sql
                frm.mniE02.PerformClick()
                Assert.Equal(0, fld.Nodes.Count)
                ' Four boxes in all: one refusal for the root and three delete questions.
                Assert.Equal(4, msg.Texts.Count)
            End Using
            Using frm = ShowMain()
                Assert.Equal(0, frm.trvSql.Nodes(0).Nodes(0).Nodes.Count)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub DraggingAnEntryOntoTheRootMovesItThere()
        Using folder As New TempFolder()
            Using frm = ShowMain()
                Dim sql = MakeFolderWithSql(frm)
                Dim root = frm.trvSql.Nodes(0)
                ' The drop point is two pixels inside the root's bounds, converted to screen
                ' coordinates because DragEventArgs carries screen positions.
                Dim pt = frm.trvSql.PointToScreen(New Point(root.Bounds.X + 2, root.Bounds.Y + 2))
                Dim data As New DataObject(sql)
                ' The dragged TreeNode itself is the drag data, and Move is both the allowed and
                ' the chosen effect.
                Dim args As New DragEventArgs(data, 0, pt.X, pt.Y, DragDropEffects.Move, DragDropEffects.Move)
                ' OnDragDrop is protected, so it is called through reflection on the tree view,
                ' raising DragDrop without a real mouse drag.
                GetType(Control).GetMethod("OnDragDrop", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(frm.trvSql, {args})

                Assert.Equal(0, root.Nodes(0).Nodes.Count)
                ' The moved entry is now the root's second child after the folder, and the folder
                ' is left empty.
                Assert.Equal(NEWSQLNAME, root.Nodes(1).Text)
            End Using
            Using frm = ShowMain()
                Dim root = frm.trvSql.Nodes(0)
                Assert.Equal(0, root.Nodes(0).Nodes.Count)
                Assert.Equal(NEWSQLNAME, root.Nodes(1).Text)
            End Using
        End Using
    End Sub

End Class
