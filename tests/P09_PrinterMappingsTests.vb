Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports InterfaceDefinition.ClassesVirtualPrintServer
Imports IXLEZA._7.VirtualPrinterMulti
Imports IXLEZA._7.VirtualPrinterMulti.Core
Imports Infragistics.Win.UltraWinToolbars
Imports Xunit

<Collection("Program")>
Public Class P09_PrinterMappingsTests
    Inherits ProgramTest

    Sub New(ByVal Fixture As ProgramFixture)
        MyBase.New(Fixture)
    End Sub

    Private Shared Sub Click(ByVal Form As Form, ByVal Manager As UltraToolbarsManager, ByVal Key As String)
        ProgramFixture.Invoke(Form, "UltraToolbarsManager1_ToolClick", Manager, New ToolClickEventArgs(Manager.Tools(Key)))
    End Sub

    ''' <summary>
    ''' Selects only the first row whose cell matches. Value.Equals is used, so the given value must
    ''' match the cell's type as well as its value.
    ''' </summary>
    Private Shared Sub SelectRow(ByVal Grid As DataGridView, ByVal Column As String, ByVal Value As Object)
        Grid.ClearSelection()
        Grid.Rows.Cast(Of DataGridViewRow).First(Function(r) r.Cells(Column).Value.Equals(Value)).Selected = True
    End Sub

    Private Function RowMappings() As String
        ' Reads the Mappings column of the row registered under this machine's name.
        Return CStr(F.Sql("SELECT Mappings FROM NETCOM_VirtualServers WHERE VirtualServer=@p0", Environment.MachineName))
    End Function

    <Fact>
    Public Sub AddEditDeleteAndRefreshSaveTheFileAndTheServerRow()
        ' Both tables are emptied, so the registration row and the report list hold only this
        ' test's data.
        F.Sql("DELETE FROM NETCOM_VirtualServers")
        F.Sql("DELETE FROM PRINT_Report")
        F.Sql("INSERT INTO PRINT_Report (Name) VALUES (@p0)", "Dodací list")
        F.Sql("INSERT INTO PRINT_Report (Name) VALUES (@p0)", "Faktura")
        Dim ID As Integer = CInt(F.Sql("SELECT ID FROM PRINT_Report WHERE Name=@p0", "Faktura"))
        Dim c = F.NewConnection()
        ' The connection's data folder is F.Work plus its GUID, where the mappings file is saved.
        Dim File As String = Path.Combine(F.Work, c.GUID, "mappings.cfg")
        Dim Main = F.Start(c)
        ' The program's registration of this PC (no alternative identifier: the machine name), as
        ' its background worker runs it after start.
        ProgramFixture.Invoke(Main, "RegisterPrintServers")
        Dim Listed, AfterAdd, Shown, AfterEdit, AfterDelete, AfterRefresh As String
        Dim Question As String = ""

        ProgramFixture.WhenShown(Of frmPrinterMappings)(
            Sub(w)
                ProgramFixture.WhenShown(Of frmAddPrinterMapping)(
                    Sub(a)
                        ProgramFixture.WhenShown(Of frmSelectReport)(
                            Sub(s)
                                ' Records the report names in the order the picker lists them.
                                Listed = String.Join(";", s.grd.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells("Name").Value))
                                SelectRow(s.grd, "ID", ID)
                                ProgramFixture.Invoke(s, "btnOK_Click", Nothing, EventArgs.Empty)
                            End Sub)
                        a.btnSelectReport.PerformClick()
                        a.cboPrinter.SelectedIndex = a.cboPrinter.FindStringExact("PDF")
                        a.chkTextOutput.Checked = True
                        a.chkUseExternalApp.Checked = True
                        a.txtExternalAppCommand.Text = "lp ""%FILE%"""
                        a.nmTextFileLF.Value = 3
                        ProgramFixture.Invoke(a, "btnOK_Click", Nothing, EventArgs.Empty)
                    End Sub)
                Click(w, w.UltraToolbarsManager1, "Add")
                ' Packs the grid row count, name and command, the file's mapping count, and
                ' whether the database row now holds this report's ID.
                AfterAdd = w.grd.Rows.Count & "|" & w.grd.Rows(0).Cells("Name").Value & "|" & w.grd.Rows(0).Cells("ExternalAppCommand").Value & "|" & UI.LoadPrinterMappings(File).Count & "|" & RowMappings().Contains("IDReport=""" & ID & """")

                SelectRow(w.grd, "IDReport", ID)
                ProgramFixture.WhenShown(Of frmAddPrinterMapping)(
                    Sub(a)
                        ' Checks that the edit dialog reloads every value saved by Add.
                        Shown = a.txtTiskopisID.Text & "|" & a.txtTiskopisName.Text & "|" & a.cboPrinter.Text & "|" & a.chkTextOutput.Checked & "|" & a.chkUseExternalApp.Checked & "|" & a.txtExternalAppCommand.Text & "|" & a.nmTextFileLF.Value
                        a.chkUseExternalApp.Checked = False
                        a.nmTextFileLF.Value = 5
                        ' Duplex index 2 is saved as DuplexType 2, which AfterEdit reads back with
                        ' CInt.
                        a.cboDuplexType.SelectedIndex = 2
                        ProgramFixture.Invoke(a, "btnOK_Click", Nothing, EventArgs.Empty)
                    End Sub)
                Click(w, w.UltraToolbarsManager1, "Edit")
                ' The grid shows the now-false UseExternalApp as "Ne".
                AfterEdit = w.grd.Rows.Count & "|" & w.grd.Rows(0).Cells("UseExternalApp").Value & "|" & w.grd.Rows(0).Cells("TextFileLF").Value & "|" & CInt(UI.LoadPrinterMappings(File).ItembyIDReport(ID).DuplexType) & "|" & RowMappings().Contains("TextFileLF=""5""")

                SelectRow(w.grd, "IDReport", ID)
                Question = MessageOf(Sub() Click(w, w.UltraToolbarsManager1, "Delete"), MsgBoxResult.Yes)
                AfterDelete = w.grd.Rows.Count.ToString

                ' Refresh shows what the program holds now, e.g. a mapping made while printing.
                Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(c.GUID).PrinterMappings.Add(New PrinterMapping(ID, "Faktura", "PDF", False, False, "", 0, 0, "", False, False, "NONE", Enums.PrintCopyTypes.GlobalSetting, Enums.DuplexType.DoublesidedNone))
                ' Refresh rereads the mappings held in memory, so the mapping added there shows as
                ' one row even though the file is empty.
                Click(w, w.UltraToolbarsManager1, "Refresh")
                AfterRefresh = w.grd.Rows.Count.ToString
            End Sub)
        Click(Main, Main.UltraToolbarsManager1, "PrinterMappings")

        Assert.Equal("Dodací list;Faktura", Listed)
        Assert.Equal("1|Faktura|lp ""%FILE%""|1|True", AfterAdd)
        Assert.Equal(ID & "|Faktura|PDF|True|True|lp ""%FILE%""|3", Shown)
        Assert.Equal("1|Ne|5|2|True", AfterEdit)
        Assert.Contains("odstranit vybrané", Question)
        Assert.Equal("0", AfterDelete)
        Assert.Equal("1", AfterRefresh)
        ' Each save wrote the file and this PC's row; the last one (Delete) left no mapping.
        Assert.Equal(0, UI.LoadPrinterMappings(File).Count)
        ' After Delete the row still holds a dated Mappings element, but with no Mapping in it.
        Assert.Contains("<Mappings MappingsDate=", RowMappings())
        Assert.DoesNotContain("<Mapping ", RowMappings())
    End Sub

    <Fact>
    Public Sub MappingsGoToTheRowOfTheAlternativeIdentifier()
        F.Sql("DELETE FROM NETCOM_VirtualServers")
        Dim c = F.NewConnection()
        Dim Main = F.Start(c)
        ' The identifier is set before registration, so the row is created under TISK-01 and the
        ' save updates that row.
        Current.ServerSettings.AlternativniIdentifikator = "TISK-01"
        ProgramFixture.Invoke(Main, "RegisterPrintServers")
        ' -1 and an empty name open the dialog as a new record for this connection.
        Dim a As New frmAddPrinterMapping(-1, "", frmAddPrinterMapping.FormType.NewRecord, Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(c.GUID))
        a.txtTiskopisID.Text = "12"
        a.txtTiskopisName.Text = "Faktura"
        ProgramFixture.Invoke(a, "btnOK_Click", Nothing, EventArgs.Empty)
        Assert.Contains("IDReport=""12""", CStr(F.Sql("SELECT Mappings FROM NETCOM_VirtualServers WHERE VirtualServer=@p0", "TISK-01")))
    End Sub

    <Fact>
    Public Sub ConnectionComboButtonStatesValidationAndDeleteAnsweredNo()
        Dim c1 = F.NewConnection(), c2 = F.NewConnection()
        c2.Nazev = "Druhá DB"
        For Each c In {c1, c2}
            Directory.CreateDirectory(Path.Combine(F.Work, c.GUID))
        Next
        ' Only the second connection gets a mappings file, with two mappings; the first has none.
        System.IO.File.WriteAllText(Path.Combine(F.Work, c2.GUID, "mappings.cfg"), "<Ixleza.VirtualPrintServer><Mappings><Mapping IDReport=""7"" ReportName=""Faktura"" LocalPrinter=""PDF"" GenerateTextOutput=""False"" /><Mapping IDReport=""8"" ReportName=""Dodací list"" LocalPrinter=""PDF"" GenerateTextOutput=""False"" /></Mappings></Ixleza.VirtualPrintServer>")
        F.Start(c1, c2)
        Dim w As New frmPrinterMappings
        w.Show()
        Try
            Assert.Equal("Testovací DB|Druhá DB", w.cboIxlezaConnections.Items(0).DisplayText & "|" & w.cboIxlezaConnections.Items(1).DisplayText)
            Assert.Equal(0, w.grd.Rows.Count)
            ' Switching the combo loads that connection's mappings into the grid.
            w.cboIxlezaConnections.SelectedIndex = 1
            Assert.Equal(2, w.grd.Rows.Count)

            ' Edit needs exactly one selected row, Delete at least one.
            w.grd.ClearSelection()
            Assert.False(w.UltraToolbarsManager1.Tools("Edit").SharedProps.Enabled)
            Assert.False(w.UltraToolbarsManager1.Tools("Delete").SharedProps.Enabled)
            w.grd.SelectAll()
            Assert.False(w.UltraToolbarsManager1.Tools("Edit").SharedProps.Enabled)
            Assert.True(w.UltraToolbarsManager1.Tools("Delete").SharedProps.Enabled)

            Assert.Contains("odstranit", MessageOf(Sub() Click(w, w.UltraToolbarsManager1, "Delete"), MsgBoxResult.No))
            Assert.Equal(2, w.grd.Rows.Count)
        Finally
            w.Close()
        End Try

        ' The add dialog keeps its window open until a report is chosen, and a direct port needs a port.
        Dim a As New frmAddPrinterMapping(-1, "", frmAddPrinterMapping.FormType.NewRecord, c1)
        ' OK without a report ID greater than 0 is refused.
        Assert.Equal("ID Tiskopisu musí být větší než 0", MessageOf(Sub() ProgramFixture.Invoke(a, "btnOK_Click", Nothing, EventArgs.Empty)))
        a.txtTiskopisID.Text = "12"
        a.chkTextOutput.Checked = True
        ' Direct port transfer with text output requires a serial port, and none is chosen here.
        a.chkUseDirectPortTransfer.Checked = True
        Assert.Equal("Nemáte vybrán seriový port", MessageOf(Sub() ProgramFixture.Invoke(a, "btnOK_Click", Nothing, EventArgs.Empty)))
        Assert.Equal(DialogResult.None, a.DialogResult)
        ' Neither refused OK added a mapping to the connection.
        Assert.Equal(0, Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(c1.GUID).PrinterMappings.Count)
        a.Dispose()
    End Sub
End Class

''' <summary>
''' Answers the next MsgBox: under Mono it is a MessageBox.MessageBoxForm whose buttons carry the
''' English captions ("Yes", "No").
''' </summary>
