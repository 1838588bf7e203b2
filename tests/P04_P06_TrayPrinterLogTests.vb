Imports System.Drawing.Printing
Imports System.IO
Imports System.Windows.Forms
Imports IXLEZA._7.VirtualPrinterMulti
Imports IXLEZA._7.VirtualPrinterMulti.Core
Imports Xunit

''' <summary>
''' Drives the main window's tray icon, printer combo and log panel through the shared Program
''' fixture, and each test starts the window with F.Start over a new connection. Private handlers
''' are called by name with ProgramFixture.Invoke, and private fields are read by reflection.
''' MessageOf returns the text of the message box a step raises and answers it with the given
''' result. Saved values are checked by reloading them with Settings.UI.LoadServerSettings, so each
''' assertion proves the value reached the config and not just the form. The Collection attribute
''' places every class here in one xUnit collection, so none of them run in parallel over the shared
''' program state.
''' </summary>
<Collection("Program")>
Public Class P04_TrayTests
    Inherits ProgramTest

    Sub New(ByVal Fixture As ProgramFixture)
        MyBase.New(Fixture)
    End Sub

    ''' <summary>
    ''' Finds a tray menu entry by its exact caption. First throws when nothing matches, so a
    ''' renamed caption fails the test at this lookup.
    ''' </summary>
    Private Shared Function Item(ByVal Menu As ContextMenuStrip, ByVal Text As String) As ToolStripItem
        Return Menu.Items.Cast(Of ToolStripItem).First(Function(i) i.Text = Text)
    End Function

    <Fact>
    Public Sub TrayIconAndMenuShowTheWindowClosingHidesItAndEndAsks()
        Dim Main = F.Start(F.NewConnection())
        Main.Show()
        ' Closing is expected only to hide the window, not dispose it, so the tray can bring it
        ' back.
        Main.Close()
        Assert.False(Main.Visible)
        Assert.False(Main.IsDisposed)

        ' Calls the tray icon's double-click handler directly with a left-button, two-click event,
        ' because a tray icon cannot be clicked from a test.
        ProgramFixture.Invoke(Main, "NotifyIcon1_MouseDoubleClick", Nothing, New MouseEventArgs(MouseButtons.Left, 2, 0, 0, 0))
        Assert.True(Main.Visible)

        Dim Menu = Main.NotifyIcon1.ContextMenuStrip
        ' OfType keeps only menu items, which drops separators, and Skip(1) leaves out the first
        ' of them; the remaining captions must come in this order.
        Assert.Equal({"Zobrazit", "Nastavení aplikace", "Mapovaní tiskáren", "Vzdálená pomoc", "Ukončit"}, Menu.Items.OfType(Of ToolStripMenuItem).Skip(1).Select(Function(i) i.Text))
        ' The window is hidden first, so the click on the show entry proves that entry makes it
        ' visible again.
        Main.FormHide()
        Item(Menu, "Zobrazit").PerformClick()
        Assert.True(Main.Visible)

        ' Answering No to the exit question must leave the program running, which the
        ' still-visible tray icon shows.
        Assert.StartsWith("Přejete si vypnout aplikaci", MessageOf(Sub() Item(Menu, "Ukončit").PerformClick(), MsgBoxResult.No))
        Assert.True(Main.NotifyIcon1.Visible)
    End Sub

    <Fact>
    Public Sub TrayIconShowsThePrintingPictureWhileABatchPrints()
        Dim Main = F.Start(F.NewConnection())
        ' Reads the handles of the printing and waiting pictures from private fields, so the tray
        ' icon can be matched by handle.
        Dim Printing As IntPtr = GetType(frmMain).GetField("PrinterPrintHandler", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(Main)
        Dim Waiting As IntPtr = GetType(frmMain).GetField("PrinterWaitHandler", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(Main)
        ProgramFixture.Invoke(Main, "SetIconPrinting")
        Assert.Equal(Printing, Main.NotifyIcon1.Icon.Handle)
        ' One timer tick driven by the fixture is enough to put the waiting picture back.
        ProgramFixture.Tick(Main)
        Assert.Equal(Waiting, Main.NotifyIcon1.Icon.Handle)
    End Sub
End Class

<Collection("Program")>
Public Class P05_PrinterChoiceTests
    Inherits ProgramTest

    Sub New(ByVal Fixture As ProgramFixture)
        MyBase.New(Fixture)
    End Sub

    <Fact>
    Public Sub ChosenPrinterIsSavedAsLastPrinterAndDefaultButtonSelectsTheSystemDefault()
        Dim Main = F.Start(F.NewConnection())
        ' Choosing the last entry in the combo is what saves LastPrinter; the expected name
        ' assumes the list ends with that printer.
        Main.cboPrinters.SelectedIndex = Main.cboPrinters.Items.Count - 1
        Assert.Equal("Ixleza Preview (Text)", Settings.UI.LoadServerSettings().LastPrinter)
        ' Typing in the window (KeyPreview is on) shows no message box.
        Assert.Null(MessageOf(Sub() ProgramFixture.Invoke(Main, "frmMain_KeyPress", Main.cboPrinters, New KeyPressEventArgs("a"c))))

        ProgramFixture.Invoke(Main, "UltraToolbarsManager1_ToolClick", Main.UltraToolbarsManager1, New Infragistics.Win.UltraWinToolbars.ToolClickEventArgs(Main.UltraToolbarsManager1.Tools("DefaultPrinter")))
        ' A fresh PrinterSettings reports the system default printer, which the default button
        ' must select and save.
        Assert.Equal(New PrinterSettings().PrinterName, Main.cboPrinters.SelectedItem.DisplayText)
        Assert.Equal(New PrinterSettings().PrinterName, Settings.UI.LoadServerSettings().LastPrinter)
    End Sub
End Class

<Collection("Program")>
Public Class P06_LogTests
    Inherits ProgramTest

    Sub New(ByVal Fixture As ProgramFixture)
        MyBase.New(Fixture)
    End Sub

    <Fact>
    Public Sub LogLinesCarryTimeAndConnectionShowClearAndGoToTheDayFile()
        Dim c = F.NewConnection()
        Dim Main = F.Start(c)
        ' The day file is named from today's date as two-digit day, two-digit month and four-digit
        ' year with no separators. It is deleted first, so the later read sees only this test's
        ' lines.
        Dim DayFile As String = Path.Combine(ProgramFixture.AppFolder, "Log_" & Date.Now.ToString("ddMMyyyy") & ".txt")
        File.Delete(DayFile)
        ' This line is logged while SaveLogToFile is still off, so it must reach the list but not
        ' the file.
        ProgramFixture.Invoke(Main, "LogAddItem", "bez souboru", c)
        Current.ServerSettings.SaveLogToFile = True
        ProgramFixture.Invoke(Main, "LogAddItem", "řádek logu", c)

        Dim Last As String = Main.Logger.Items(Main.Logger.Items.Count - 1)
        ' Expects two space-free tokens (date and time), then " : ", the connection name in
        ' brackets, " - " and the message.
        Assert.Matches("^\S+ \S+ : \[Testovací DB\] - řádek logu$", Last)
        Assert.Equal(Date.Now.Date, CDate(Last.Substring(0, Last.IndexOf(" : "))).Date)
        Dim Written As String = File.ReadAllText(DayFile)
        Assert.Contains("[Testovací DB] - řádek logu", Written)
        Assert.DoesNotContain("bez souboru", Written)

        Main.Logger.SelectedIndex = Main.Logger.Items.Count - 1
        ' Double-clicking the selected line shows exactly that line's text in a message box.
        Assert.Equal(Last, MessageOf(Sub() ProgramFixture.Invoke(Main, "Logger_DoubleClick", Main.Logger, EventArgs.Empty)))

        ProgramFixture.Invoke(Main, "UltraToolbarsManager1_ToolClick", Main.UltraToolbarsManager1, New Infragistics.Win.UltraWinToolbars.ToolClickEventArgs(Main.UltraToolbarsManager1.Tools("ClearLog")))
        Assert.Equal(0, Main.Logger.Items.Count)
        File.Delete(DayFile)
    End Sub
End Class
