Imports System.Xml

Public Class StartTests

    <Fact>
    Public Sub FirstStartBeginsTheTrialAndTheMainFormLoads()
        Using folder As New TempFolder()
            Dim lic As New License()
            ' With only the shipped licence file present, Check returns False and a 60-day trial
            ' begins.
            Assert.False(lic.Check())
            Assert.Equal("トライアル版(残り60日)", lic.LicenseType)

            Dim doc As New XmlDocument()
            doc.Load(LICENSE_FILE_NAME)
            Dim strBegin = doc.DocumentElement(ELEMENT_TRIALBEGINDATE).InnerText
            ' The two trailing characters are appended to the stored text before decrypting, and
            ' the result must equal today.
            Assert.Equal(Today, CDate(gclsCrypt.DecryptString(strBegin & "==")))

            Using frm As New frmMain()
                Assert.Equal(10, frm.imgList.Images.Count)
                Assert.Equal(2, frm.tabTool.TabPages.Count)
            End Using
        End Using
    End Sub

End Class
