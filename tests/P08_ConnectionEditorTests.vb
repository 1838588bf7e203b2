Imports System.IO
Imports IXLEZA._7.VirtualPrinterMulti.Core
Imports IXLEZA._7.VirtualPrinterMulti.Core.Forms.Settings
Imports Infragistics.Win.UltraWinEditors
Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' Tests the SQL connection editor on its own: validation of each required field, saving a new
''' connection with its passwords, reopening it by GUID for edit, and the connection test against
''' the fixture's database. The constructor writes a config and loads it into
''' Current.ServerSettings, so each test starts with no saved connection, as the zero count after
''' the validation cases shows. NewEditor returns a valid editor for a new GUID that points at the
''' fixture's server on F.Port, and each test changes only the value it checks. The helpers call the
''' form's private handlers by name.
''' </summary>
<Collection("Program")>
Public Class P08_ConnectionEditorTests
    Inherits ProgramTest

    Sub New(ByVal Fixture As ProgramFixture)
        MyBase.New(Fixture)
        F.WriteConfig()
        Current.ServerSettings = Settings.UI.LoadServerSettings()
    End Sub

    Private Function NewEditor() As frmSQLConEdit
        Dim w As New frmSQLConEdit(Guid.NewGuid.ToString.ToUpper, True)
        w.txtNazev.Text = "Sklad"
        w.txtSQLServer.Text = "127.0.0.1"
        w.nmSQLPort.Value = F.Port
        w.txtDatabase.Text = "IXLEZA"
        w.txtLogin.Text = "sa"
        w.txtHeslo.Text = "heslo"
        Return w
    End Function

    Private Shared Sub Click(ByVal w As frmSQLConEdit, ByVal Name As String)
        ProgramFixture.Invoke(w, Name, Nothing, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Builds the handler name from the editor's name plus "_EditorButtonClick"; Key selects which
    ''' of the editor's buttons was pressed.
    ''' </summary>
    Private Shared Sub EditorButton(ByVal w As frmSQLConEdit, ByVal Editor As String, ByVal Key As String)
        ProgramFixture.Invoke(w, Editor & "_EditorButtonClick", Nothing, New EditorButtonEventArgs(New EditorButton(Key)))
    End Sub

    <Fact>
    Public Sub NewConnectionIsSavedWithItsPasswordEncryptedAndOpensAgainForEdit()
        Dim Acrobat As String = Path.Combine(F.Work, "acrobat.exe")
        File.WriteAllText(Acrobat, "")
        Dim w = NewEditor()
        Pick(F.Work, Sub() EditorButton(w, "txtDMSFolder", "SelectFolder"))
        Pick(Acrobat, Sub() EditorButton(w, "txtAdobeAcrobat", "SelectFolder"))
        ' OK puts the connection into Current.ServerSettings; SaveServerSettings then writes
        ' config.cfg.
        Click(w, "btnOK_Click")
        Assert.Equal(DialogResult.OK, w.DialogResult)
        Settings.UI.SaveServerSettings()

        Dim Saved = Xml.Linq.XDocument.Load(Path.Combine(ProgramFixture.AppFolder, "config.cfg")).Root.Element("IxlezaConnections")
        ' The stored password is compared with a fresh Crypto.Encrypt of the plain text, so
        ' encrypting the same input must give the same result each time.
        Assert.Equal(Crypto.Encrypt("heslo", "ENCRYPTION_KEY_PLACEHOLDER"), Saved.Attribute("SQLPass").Value)
        Dim Loaded = Settings.UI.LoadServerSettings().IxlezaConnections.IxlezaConnectionByIndex(1)
        ' The files database uses the data database's settings unless unchecked (see the last
        ' validation case), so the files password reads back as the data password.
        Assert.Equal({"Sklad", "heslo", "heslo", F.Work, Acrobat}, {Loaded.Nazev, Loaded.SQLPass, Loaded.SQLFilesPass, Loaded.DMSFolder, Loaded.AdobeAcrobatPath})

        Dim e As New frmSQLConEdit(Loaded.GUID, False)
        Assert.Equal({"Sklad", "heslo", F.Port.ToString()}, {e.txtNazev.Text, e.txtHeslo.Text, e.nmSQLPort.Value.ToString()})
        e.txtNazev.Text = "Sklad 2"
        Click(e, "btnOK_Click")
        ' Saving an opened connection replaces it by GUID instead of adding one, so the count
        ' stays 1.
        Assert.Equal(1, Current.ServerSettings.IxlezaConnections.Pocet)
        Assert.Equal("Sklad 2", Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(Loaded.GUID).Nazev)

        ' A password with accents reads back as it was typed.
        Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(Loaded.GUID).SQLPass = "heslíčko"
        Settings.UI.SaveServerSettings()
        Assert.Equal("heslíčko", Settings.UI.LoadServerSettings().IxlezaConnections.IxlezaConnectionByKey(Loaded.GUID).SQLPass)
    End Sub

    <Fact>
    Public Sub ConnectionTestSaysOkWithTheRightPasswordAndFailsWithAWrongOne()
        Dim w = NewEditor()
        ' Both the data and the files connection are tried, each through .NET and ADO, giving four
        ' result lines.
        Assert.Equal("Test spojení .NET (DATA) : OK" & vbCrLf & "Test spojení ADO DB (DATA) : OK" & vbCrLf & "Test spojení .NET (FILES) : OK" & vbCrLf & "Test spojení ADO DB (FILES) : OK", MessageOf(Sub() Click(w, "btnTestSQL_Click")))
        w.txtHeslo.Text = "spatne"
        Assert.Equal("Test spojení .NET (DATA) : Neúspěšné" & vbCrLf & "Test spojení ADO DB (DATA) : Neúspěšné" & vbCrLf & "Test spojení .NET (FILES) : Neúspěšné" & vbCrLf & "Test spojení ADO DB (FILES) : Neúspěšné", MessageOf(Sub() Click(w, "btnTestSQL_Click")))
    End Sub

    <Fact>
    Public Sub EachMissingValueIsNamedAndNothingIsSaved()
        ' Each case breaks one field of an otherwise valid editor, and the message must name that
        ' field. A name of only a space counts as missing.
        Dim Cases As New Dictionary(Of String, Action(Of frmSQLConEdit)) From {
            {"Nezadali jste název připojení!", Sub(w) w.txtNazev.Text = " "},
            {"Nezadali jste název SQL serveru (DATA) !", Sub(w) w.txtSQLServer.Text = ""},
            {"Nezadali jste název SQL databáze (DATA) !", Sub(w) w.txtDatabase.Text = ""},
            {"Nezadali jste jméno SQL uživatele (DATA) !", Sub(w) w.txtLogin.Text = ""},
            {"Vyberte SSL certifikát pro DB SQL!", Sub(w) w.chkSQLUseIxlezaSSL.Checked = True},
            {"Soubor certifikátu pro DB SQL nebyl nalezen!", Sub(w)
                                                                 w.chkSQLUseIxlezaSSL.Checked = True
                                                                 w.txtSQLCertFile.Text = "chybi.cer"
                                                             End Sub},
            {"Nezadali jste název SQL serveru (FILES) !", Sub(w) w.chkFilesDBsameasDataDB.Checked = False}}
        For Each c In Cases
            Dim w = NewEditor()
            c.Value.Invoke(w)
            Assert.Equal(c.Key, MessageOf(Sub() Click(w, "btnOK_Click")))
            ' DialogResult stays None, so the dialog would stay open for correction.
            Assert.Equal(DialogResult.None, w.DialogResult)
        Next
        Assert.Equal(0, Current.ServerSettings.IxlezaConnections.Pocet)
    End Sub

    <Fact>
    Public Sub CertificatePickerAndTunnelTestShowTheRefusal()
        Dim w = NewEditor()
        w.chkSQLUseIxlezaSSL.Checked = True
        ' The certificate picker reports the refusal and leaves the field empty.
        Assert.Equal("Certifikát nelze uložit: SSL tunel není k dispozici.", MessageOf(Sub() EditorButton(w, "txtSQLCertFile", "Cert")))
        Assert.Equal("", w.txtSQLCertFile.Text)

        w.txtSQLCertFile.Text = Path.Combine(F.Work, "vp.cer")
        File.WriteAllText(w.txtSQLCertFile.Text, "certifikát")
        ' A file whose text is not a certificate fails when the connection test loads it.
        Assert.Equal("Soubor s certifikátem se nepodařilo načíst!", MessageOf(Sub() Click(w, "btnTestSQL_Click")))
    End Sub
End Class
