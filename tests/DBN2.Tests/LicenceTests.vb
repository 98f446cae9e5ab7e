Imports System.Xml

''' <summary>Licence registration, the version dialog and the duplicate-start check.</summary>
Public Class LicenceTests

    ''' <summary>
    ''' Reads the licence key element, in plain text, from the licence file in the current folder.
    ''' </summary>
    Private Shared Function StoredKey() As String
        Dim doc As New XmlDocument()
        doc.Load(LICENSE_FILE_NAME)
        Return doc.DocumentElement(ELEMENT_LICENSEKEY).InnerText
    End Function

    <Fact>
    Public Sub WrongKeyDuringTheTrialIsNotStored()
        Using folder As New TempFolder(), msg As New MsgBoxAnswerer()
            ' Check runs first and its results are copied into gclsDBNVersion, which is where
            ' frmVersion reads them.
            Dim lic As New License()
            lic.Check()
            gclsDBNVersion.strLicenseKey = lic.LicenseKey
            gclsDBNVersion.strLicenseType = lic.LicenseType
            Using frm As New frmVersion()
                frm.Show()
                frm.txtLicense.Text = "not-a-key"
                frm.btnOK.PerformClick()
            End Using
            ' The bad key is neither stored nor taken into memory. A new trial keeps its full 60
            ' days, and no message box appears.
            Assert.Equal("", StoredKey())
            Assert.Equal("", gclsDBNVersion.strLicenseKey)
            Assert.Equal("トライアル版(残り60日)", gclsDBNVersion.strLicenseType)
            Assert.Equal("", msg.All)
        End Using
    End Sub

    <Fact>
    Public Sub AfterTheTrialRegistrationIsRefused()
        Using folder As New TempFolder()
            ' A trial begun 61 days ago, written the way License writes it.
            Dim doc As New XmlDocument()
            doc.Load(LICENSE_FILE_NAME)
            ' The trial start is moved back 61 days, one day past the 60-day trial.
            Dim strBegin = gclsCrypt.EncryptString(CStr(Today.AddDays(-61)))
            doc.DocumentElement(ELEMENT_TRIALBEGINDATE).InnerText = strBegin.Substring(0, strBegin.Length - 2)
            doc.Save(LICENSE_FILE_NAME)

            Dim lic As New License()
            ' Once the trial has run out, Regist refuses the key and reports the expired trial
            ' type.
            Assert.False(lic.Regist("not-a-key"))
            Assert.Equal("トライアル版(期限切れ)", lic.LicenseType)
            Assert.Equal("", StoredKey())
        End Using
    End Sub

    <Fact>
    Public Sub VersionDialogShowsTheHeldValuesAndLocksAHeldKey()
        ' These shared globals are saved here and restored in Finally, so other tests in the same
        ' process see them unchanged.
        Dim old = New String() {gclsDBNVersion.strVersion, gclsDBNVersion.strLicenseType, gclsDBNVersion.strLicenseKey, gclsDBNVersion.strWorning}
        Try
            gclsDBNVersion.strVersion = "version line"
            gclsDBNVersion.strLicenseType = "licence type"
            gclsDBNVersion.strWorning = "warning text"
            gclsDBNVersion.strLicenseKey = ""
            ' The form is never shown, so the labels must already be filled when it is created.
            Using frm As New frmVersion()
                Assert.Equal("version line", frm.lblVersion.Text)
                Assert.Equal("licence type", frm.lblType.Text)
                Assert.Equal("warning text", frm.lblKeikoku.Text)
                Assert.True(frm.txtLicense.Enabled)
            End Using
            ' Any non-empty held key disables the licence text box.
            gclsDBNVersion.strLicenseKey = "held"
            Using frm As New frmVersion()
                Assert.False(frm.txtLicense.Enabled)
            End Using
        Finally
            gclsDBNVersion.strVersion = old(0)
            gclsDBNVersion.strLicenseType = old(1)
            gclsDBNVersion.strLicenseKey = old(2)
            gclsDBNVersion.strWorning = old(3)
        End Try
    End Sub

    <Fact>
    Public Sub ASingleCopyMayStart()
        ' With no other copy running, NijuKido reports that this one may start.
        Assert.True(New LicenceChk().NijuKido())
    End Sub

End Class
