Imports System.Reflection
Imports System.Text
Imports System.Xml

''' <summary>The view menu, help, SQL files and the settings file.</summary>
Public Class MainWindowTests

    <Fact>
    Public Sub ViewMenuHidesAndShowsThePanes()
        Using folder As New TempFolder()
            Using frm = ShowMain()
                ' Each view item toggles one pane: the toolbar, the height of the notes pane or
                ' the width of the tab pane. One click on each hides all three and unchecks them,
                ' and a second click restores them.
                frm.mniV01.PerformClick()
                frm.mniV02.PerformClick()
                frm.mniV03.PerformClick()
                Assert.False(frm.barTool.Visible)
                Assert.Equal(0, frm.pnlkaisetsu.Height)
                Assert.Equal(0, frm.pnlTab.Width)
                Assert.False(frm.mniV01.Checked Or frm.mniV02.Checked Or frm.mniV03.Checked)

                frm.mniV01.PerformClick()
                frm.mniV02.PerformClick()
                frm.mniV03.PerformClick()
                Assert.True(frm.barTool.Visible)
                Assert.True(frm.pnlkaisetsu.Height > 0)
                Assert.True(frm.pnlTab.Width > 0)
                Assert.True(frm.mniV01.Checked And frm.mniV02.Checked And frm.mniV03.Checked)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub HelpWithoutItsFileNamesTheMissingFile()
        Using folder As New TempFolder(), msg As New MsgBoxAnswerer()
            Using frm = ShowMain()
                ' With no help file present, the message carries 9001 and names the missing file.
                frm.mniH01.PerformClick()
                Assert.Contains("9001", msg.All)
                Assert.Contains(HELP_NAME & "がありません", msg.All)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub SqlFileSavedAndDroppedOnTheSqlBoxComesBackTheSame()
        Using folder As New TempFolder()
            Dim strFile = Path.Combine(folder.Path, "query.sql")
            ' The Japanese comment and the trailing line break make the round trip check both the
            ' encoding and the line ends.
            Dim strText = "-- 部署一覧" & vbCrLf & "SELECT * FROM dept" & vbCrLf
            Dim objSave As New ExtFile(strFile)
            objSave.strContents = strText
            objSave.Save()
            Dim objLoad As New ExtFile(strFile)
            objLoad.Load()
            Assert.Equal(strText, objLoad.strContents)

            ' A file in the system code page is saved back in it.
            File.WriteAllText(strFile, strText, Encoding.Default)
            ' These bytes are kept so that a load followed by a save must reproduce the file
            ' exactly, which shows the encoding is detected and used again.
            Dim bytes = File.ReadAllBytes(strFile)
            objLoad.Load()
            objLoad.Save()
            Assert.Equal(bytes, File.ReadAllBytes(strFile))

            Using frm = ShowMain()
                frm.txtKaisetsu.Text = "old notes"
                Dim args As New DragEventArgs(New DataObject(DataFormats.FileDrop, {strFile}), 0, 0, 0, DragDropEffects.All, DragDropEffects.All)
                ' OnDragDrop is protected, so it is called through reflection to raise the
                ' DragDrop handler without a real drag.
                GetType(Control).GetMethod("OnDragDrop", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(frm.txtSql, {args})
                Assert.Equal(strText, frm.txtSql.Text)
                ' Dropping a file puts its text in the SQL box and clears the notes box.
                Assert.Equal("", frm.txtKaisetsu.Text)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub SettingsFileIsCreatedOrRead()
        Using folder As New TempFolder()
            ' When the file is absent, the constructor creates it with an empty root and has no
            ' connection info to give.
            Dim setup As New clsCooperationXMLSetup("setup.xml")
            Assert.Null(setup.memConnectInfo)
            Dim doc As New XmlDocument()
            doc.Load("setup.xml")
            Assert.Equal(ELEMENTROOT, doc.DocumentElement.Name)
            Assert.Equal(0, doc.DocumentElement.ChildNodes.Count)

            ' A comment node is placed before the element, so the reader must still find the
            ' element when it is not the root's first child.
            doc.DocumentElement.AppendChild(doc.CreateComment("connection"))
            Dim elm = doc.CreateElement(ELEMENTCONNECTINFO)
            elm.InnerText = "saved"
            doc.DocumentElement.AppendChild(elm)
            doc.Save("setup.xml")
            Assert.Equal("saved", New clsCooperationXMLSetup("setup.xml").memConnectInfo)
        End Using
    End Sub

End Class
