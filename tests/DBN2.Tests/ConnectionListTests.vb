Imports System.Xml

''' <summary>The saved connection list (ツール > 登録..., frmControl) and choosing from it at login.</summary>
Public Class ConnectionListTests

    ''' <summary>
    ''' Fills the four text boxes that frmControl's buttons read. It leaves the list selection as it
    ''' is, so btnUpdate acts on whichever item is already selected.
    ''' </summary>
    Private Shared Sub Fill(frm As frmControl, strTitle As String, strUser As String, strPassword As String, strHost As String)
        frm.txtTitle.Text = strTitle
        frm.txtUname.Text = strUser
        frm.txtPasswd.Text = strPassword
        frm.txtHName.Text = strHost
    End Sub

    ''' <summary>
    ''' Gives the item titles in their displayed order, which the move assertions compare as whole
    ''' arrays.
    ''' </summary>
    Private Shared Function Titles(lst As ListView) As String()
        Return lst.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text).ToArray()
    End Function

    <Fact>
    Public Sub EntriesAreRegisteredUpdatedMovedAndDeleted()
        ' The two queued Yes answers cover the two message boxes this sequence raises, as the
        ' count check before the form closes confirms.
        Using folder As New TempFolder(), msg As New MsgBoxAnswerer(DialogResult.Yes, DialogResult.Yes)
            Using frm As New frmControl()
                frm.Show()
                ' Each registration is appended at the end of the list. The second entry has an
                ' empty password, and it is still accepted.
                Fill(frm, "first", "scott", "tiger", "db1")
                frm.btnSet.PerformClick()
                Fill(frm, "second", "demo", "", "localhost/demo")
                frm.btnSet.PerformClick()
                Assert.Equal({"first", "second"}, Titles(frm.lstUser))

                ' Selecting an item copies its stored values back into the text boxes, with the
                ' password in plain text.
                frm.lstUser.Items(0).Selected = True
                Assert.Equal("tiger", frm.txtPasswd.Text)
                Assert.Equal("db1", frm.txtHName.Text)
                Fill(frm, "first", "scott", "lion", "db2")
                frm.btnUpdate.PerformClick()
                ' Updating with the first item selected rewrites it in place. SubItems(1) carries
                ' the host, which changes from db1 to db2.
                Assert.Equal("db2", frm.lstUser.Items(0).SubItems(1).Text)

                ' Up on the top item changes nothing. Down moves it one place and keeps it
                ' selected, so the next Down, on the last item, also changes nothing, and Up then
                ' restores the order.
                frm.btnUp.PerformClick()
                Assert.Equal({"first", "second"}, Titles(frm.lstUser))
                frm.btnDown.PerformClick()
                Assert.Equal({"second", "first"}, Titles(frm.lstUser))
                Assert.True(frm.lstUser.Items(1).Selected)
                frm.btnDown.PerformClick()
                Assert.Equal({"second", "first"}, Titles(frm.lstUser))
                frm.btnUp.PerformClick()
                Assert.Equal({"first", "second"}, Titles(frm.lstUser))

                ' Deleting needs a selection. Here the second item is deleted, leaving only the
                ' first.
                frm.lstUser.Items(1).Selected = True
                frm.btnUnset.PerformClick()
                Assert.Equal({"first"}, Titles(frm.lstUser))
                Assert.Equal(2, msg.Texts.Count)
            End Using

            ' The file holds the password encrypted; SelectList gives it back in plain text.
            Dim doc As New XmlDocument()
            doc.Load(LISTFILENAME)
            ' FirstChild is the only entry left after the deletion, and that entry was updated to
            ' the password lion.
            Dim strStored = doc.DocumentElement.FirstChild(ELEMENTPASSWORD).InnerText
            Assert.NotEqual("lion", strStored)
            Dim lst As New ListView()
            ' A new list object reads the file that the form wrote, so these checks cover what was
            ' saved rather than what the form holds in memory.
            Dim list As New clsCooperationXMLList(LISTFILENAME, lst)
            list.SelectList(lst.Items(0))
            Assert.Equal("lion", list.memPassWord)
            Assert.Equal("scott", list.memUserName)
            Assert.Equal("db2", list.memHostString)
        End Using
    End Sub

    <Fact>
    Public Sub EmptyFieldsAndMissingSelectionAreRefused()
        ' No answers are queued, so every refusal counted below is a plain message box.
        Using folder As New TempFolder(), msg As New MsgBoxAnswerer()
            Using frm As New frmControl()
                frm.Show()
                ' An empty title, then an empty user, then an empty host each give a 9011 message.
                ' The third check uses btnUpdate with an empty list, so empty fields are checked
                ' before the selection.
                Fill(frm, "", "u", "p", "h")
                frm.btnSet.PerformClick()
                Fill(frm, "t", "", "p", "h")
                frm.btnSet.PerformClick()
                Fill(frm, "t", "u", "p", "")
                frm.btnUpdate.PerformClick()
                Assert.Equal(3, msg.Texts.FindAll(Function(t) t.Contains("9011")).Count)
                Assert.Equal(0, frm.lstUser.Items.Count)

                ' An empty password is not refused, and the entry is added.
                Fill(frm, "t", "u", "", "h")
                frm.btnSet.PerformClick()
                Assert.Equal(1, frm.lstUser.Items.Count)

                ' With nothing selected, each of the four buttons reports 9035 and leaves the
                ' single entry as it was.
                frm.lstUser.SelectedItems.Clear()
                frm.btnUpdate.PerformClick()
                frm.btnUnset.PerformClick()
                frm.btnUp.PerformClick()
                frm.btnDown.PerformClick()
                Assert.Equal(4, msg.Texts.FindAll(Function(t) t.Contains("9035")).Count)
                Assert.Equal(1, frm.lstUser.Items.Count)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub LoginIsFilledFromASavedEntryAndRefusesAnEmptyField()
        Using folder As New TempFolder(), msg As New MsgBoxAnswerer()
            ' The entry is written straight to the list file before the login dialog opens, so the
            ' dialog must load it from the file.
            Dim list As New clsCooperationXMLList(LISTFILENAME, New ListView())
            list.CreateListItem(New ListView(), "saved", "scott", "tiger", "db1")
            Using frm = ShowMain(), login As New frmLogin()
                login.Show(frm)
                login.lstLogin.Items(0).Selected = True
                Assert.Equal("scott", login.txtUname.Text)
                Assert.Equal("tiger", login.txtPasswd.Text)
                Assert.Equal("db1", login.txtHName.Text)

                ' When OK is pressed with the host cleared, the dialog reports 9011, makes no
                ' connection and stays open.
                login.txtHName.Text = ""
                login.btnOK.PerformClick()
                Assert.Contains("9011", msg.All)
                Assert.False(gclsDBSession.P_DbStatus)
                Assert.True(login.Visible)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub EntryRegisteredFromTheLoginDialogIsListedAtOnceAndConnects()
        Using folder As New TempFolder(), msg As New MsgBoxAnswerer()
            Dim strFilled As String = Nothing
            ' This handler runs for each modal dialog. The login dialog comes first, and its
            ' cobSet opens frmControl, which re-enters the handler, registers "fourth" and closes
            ' before control returns to the login dialog.
            msg.Dialog = Sub(dlg)
                             If TypeOf dlg Is frmControl Then
                                 Dim frmSet = DirectCast(dlg, frmControl)
                                 Fill(frmSet, "fourth", DEMO_USER, DEMO_PASSWORD, DEMO_HOST)
                                 frmSet.btnSet.PerformClick()
                                 frmSet.btnClose.PerformClick()
                                 Return
                             End If
                             Dim login = DirectCast(dlg, frmLogin)
                             login.cobSet.PerformClick()
                             ' The new entry must show in the login list without reopening the
                             ' dialog. If it is missing, Cancel leaves strFilled Nothing, so the
                             ' assertion below fails.
                             Dim item = login.lstLogin.Items.Cast(Of ListViewItem)().FirstOrDefault(Function(i) i.Text = "fourth")
                             If item Is Nothing Then
                                 login.btnCancel.PerformClick()
                                 Return
                             End If
                             item.Selected = True
                             strFilled = login.txtUname.Text & "|" & login.txtPasswd.Text & "|" & login.txtHName.Text
                             login.btnOK.PerformClick()
                         End Sub
            Using frm = ShowMain()
                frm.mniD01.PerformClick()
                ' This proves that selecting the entry filled all three fields from what was
                ' registered.
                Assert.Equal(DEMO_USER & "|" & DEMO_PASSWORD & "|" & DEMO_HOST, strFilled)
                ' msg.All is passed as the failure message, so any error text from the connection
                ' shows up in the test output.
                Assert.True(gclsDBSession.P_DbStatus, msg.All)
            End Using
        End Using
    End Sub

End Class
