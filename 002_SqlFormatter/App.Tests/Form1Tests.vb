Imports System.IO
Imports System.Reflection
Imports Mono.Data.Sqlite
Imports SqlFormatter
Imports Xunit

''' <summary>
''' Drives Form1 the way a user would and checks what it shows, writes and logs. xUnit builds a new
''' instance for each test, so each test gets its own form and a fresh SQLite file with two tables.
''' The constructor also removes any INI file and error log left by an earlier test. Tests open the
''' file through the form's real file dialog, which a timer fills in and confirms while the form
''' waits on it. They then click buttons and read the lists and text boxes. Dispose closes the form
''' and deletes the database file.
''' </summary>
Public Class Form1Tests
    Implements IDisposable

    ''' <summary>
    ''' The INI and error-log paths below assume the program writes App.ini and App_ErrorLog.txt
    ''' beside the assembly that holds Form1; the tests read and delete them there.
    ''' </summary>
    Private ReadOnly ProgramDir As String = Path.GetDirectoryName(GetType(Form1).Assembly.Location)
    Private ReadOnly IniFile As String = Path.Combine(ProgramDir, "App.ini")
    Private ReadOnly ErrorLog As String = Path.Combine(ProgramDir, "App_ErrorLog.txt")
    Private ReadOnly Database As String = Path.Combine(ProgramDir, "Form1Tests.db")
    Private ReadOnly Form As New Form1

    Public Sub New()
        ' Form1's file dialog starts on the Desktop: here the test's own folder, which holds no pipes to hang Mono's dialog.
        Environment.SetEnvironmentVariable("XDG_DESKTOP_DIR", ProgramDir)
        ' With no INI file, no saved database path carries over into the next test. File.Delete
        ' does nothing when the file is not there.
        File.Delete(IniFile)
        ' The tests that look for an error log, or for its absence, rely on it being gone here.
        File.Delete(ErrorLog)
        File.Delete(Database)
        Using Db As New SqliteConnection("Data Source=" & Database)
            Db.Open()
            ' Tests depend on this layout: tblPeople has columns ID, Name, Age in that order,
            ' tblOrders has ID, Total, and the two tables list as tblOrders then tblPeople.
            Using Cmd As New SqliteCommand("CREATE TABLE tblPeople (ID INTEGER PRIMARY KEY, Name TEXT, Age INTEGER); CREATE TABLE tblOrders (ID INTEGER, Total REAL)", Db)
                Cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Form.Close()
        Form.Dispose()
        File.Delete(Database)
    End Sub

    ''' <summary>
    ''' Shows the form and clicks Open Database; in the file dialog, types FileName into the file name box
    ''' (Nothing keeps what the dialog offers) and clicks Open.
    ''' </summary>
    Private Sub OpenDatabase(ByVal FileName As String)
        Form.Show()
        ' Set on the first tick that finds the dialog; a later tick that still finds it visible
        ' means Open did not close it.
        Dim Clicked As Boolean = False
        ' The clicks below wait on the dialog, and this timer's ticks still run on the UI thread
        ' through the dialog's message loop, which lets the handler reach the dialog. Until the
        ' dialog appears, each tick returns and tries again 200 ms later.
        Dim User As New Timer With {.Interval = 200}
        AddHandler User.Tick, Sub()
                                  Dim Dialog As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(Open) Open.Text = "Open" AndAlso Open.Visible)
                                  If Dialog Is Nothing Then Return
                                  If Clicked Then
                                      ' The dialog took no file: cancel it, so that the test fails rather than waits.
                                      User.Stop()
                                      Dialog.Controls.OfType(Of Button).First(Function(Button) Button.Text = "Cancel").PerformClick()
                                      Return
                                  End If
                                  If FileName IsNot Nothing Then
                                      ' The dialog's topmost direct child of exactly type ComboBox
                                      ' is taken as the file name box.
                                      Dialog.Controls.Cast(Of Control).Where(Function(Box) Box.GetType() Is GetType(ComboBox)).OrderBy(Function(Box) Box.Top).First().Text = FileName
                                  End If
                                  Clicked = True
                                  Dialog.Controls.OfType(Of Button).First(Function(Button) Button.Text = "Open").PerformClick()
                              End Sub
        User.Start()
        ' Returns only once the dialog has closed, so the timer is disposed after it has done its
        ' work.
        Form.cmdOpenDatabase.PerformClick()
        User.Dispose()
    End Sub

    Private Sub DoubleClickTable(ByVal Name As String)
        ' FindItemWithText matches items whose text starts with Name, without regard to case.
        Form.lstTables.FindItemWithText(Name).Selected = True
        ' OnDoubleClick is protected, so it is called through reflection to raise the list view's
        ' DoubleClick on the item just selected.
        GetType(Control).GetMethod("OnDoubleClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Form.lstTables, {EventArgs.Empty})
    End Sub

    Private Function Fields() As String()
        ' For example, a checked field Age gives "Age+" and an unchecked ID gives "ID-".
        Return Form.lstFields.Items.Cast(Of ListViewItem).Select(Function(Item) Item.Text & If(Item.Checked, "+", "-")).ToArray()
    End Function

    <Fact>
    Public Sub StartShowsNameAndVersionAndOffersTheSavedDatabase()
        File.WriteAllLines(IniFile, {"[Settings]", "gsDatabasePath=" & Database})

        ' Nothing accepts the path the dialog offers, which should be the one saved in the INI
        ' file.
        OpenDatabase(Nothing)

        Assert.Equal("App, v.1.0.0.0", Form.Text)
        Assert.Equal("Open", Form.lblDatabase.Text)
    End Sub

    <Fact>
    Public Sub OpenDatabaseListsTablesWithColumnsAndSavesThePath()
        OpenDatabase(Database)

        Assert.Equal("Open", Form.lblDatabase.Text)
        ' Each item pairs a table name with its columns, joined by commas in the second column.
        Assert.Equal({"tblOrders|ID,Total", "tblPeople|ID,Name,Age"}, Form.lstTables.Items.Cast(Of ListViewItem).Select(Function(Item) Item.Text & "|" & Item.SubItems(1).Text))
        Assert.Contains("gsDatabasePath=" & Database, File.ReadAllLines(IniFile))
        Assert.False(File.Exists(ErrorLog))
    End Sub

    <Fact>
    Public Sub DoubleClickedTableListsItsFieldsCheckedAndSortedOnlyWhenAsked()
        OpenDatabase(Database)

        Form.chkSort.Checked = False
        DoubleClickTable("tblPeople")
        Assert.Equal("tblPeople", Form.txtTable.Text)
        Assert.Equal({"ID+", "Name+", "Age+"}, Fields())

        ' The new setting only takes effect when the table is double-clicked again and its fields
        ' are listed again.
        Form.chkSort.Checked = True
        DoubleClickTable("tblPeople")
        Assert.Equal({"Age+", "ID+", "Name+"}, Fields())
    End Sub

    <Fact>
    Public Sub NoneAndAllUncheckAndCheckEveryField()
        OpenDatabase(Database)
        DoubleClickTable("tblPeople")

        Form.cmdNone.PerformClick()
        ' The alphabetical order relies on chkSort being checked by default, because this test
        ' does not set it.
        Assert.Equal({"Age-", "ID-", "Name-"}, Fields())

        Form.cmdSelectAll.PerformClick()
        Assert.Equal({"Age+", "ID+", "Name+"}, Fields())
    End Sub

    <Fact>
    Public Sub MakeToSaveAndMakeLoadWriteCodeForTheCheckedFields()
        OpenDatabase(Database)
        DoubleClickTable("tblPeople")
        ' With ID unchecked, the generated insert, update and parameter code should name only Age
        ' and Name.
        Form.lstFields.FindItemWithText("ID").Checked = False

        Form.OpenToolStripButton.PerformClick()
        Assert.Contains("   sSQL = sSQL & "" INSERT INTO tblPeople """ & vbCrLf & "   sSQL = sSQL & "" ( [Age], [Name] ) """ & vbCrLf & "   sSQL = sSQL & "" VALUES ( @Age, @Name ) """, Form.txtOut.Text)
        Assert.Contains("   sSQL = sSQL & "" UPDATE tblPeople SET """ & vbCrLf & "   sSQL = sSQL & "" [Age] = @Age, [Name] = @Name """, Form.txtOut.Text)
        Assert.Contains("cmd.Parameters.AddWithValue(""@Age"", MyStructure.Age)" & vbCrLf & "cmd.Parameters.AddWithValue(""@Name"", MyStructure.Name)", Form.txtOut.Text)

        Form.cmdMakeLoad.PerformClick()
        ' The load query still selects by ID, even though ID is unchecked.
        Assert.Contains("sSQL = sSQL & "" FROM tblPeople """ & vbCrLf & "sSQL = sSQL & "" WHERE (((tblPeople.ID)= "" & MyStructure.ID & "")) """, Form.txtLoad.Text)
        Assert.Contains("   Do While (MyReader.Read())" & vbCrLf & vbCrLf & "       MyStructure.Age = MyReader.Item(""Age"")" & vbCrLf & "       MyStructure.Name = MyReader.Item(""Name"")" & vbCrLf & "   Loop", Form.txtLoad.Text)
    End Sub

    <Fact>
    Public Sub MakeToSaveWithNoFieldCheckedLeavesTheOutputAsItWas()
        OpenDatabase(Database)
        DoubleClickTable("tblPeople")
        ' A marker value that shows whether the output was rewritten.
        Form.txtOut.Text = "before"

        Form.cmdNone.PerformClick()
        Form.OpenToolStripButton.PerformClick()

        Assert.Equal("before", Form.txtOut.Text)
    End Sub

    <Fact>
    Public Sub DisconnectClosesAndConnectOpensTheSameDatabaseAgain()
        OpenDatabase(Database)

        Form.cmdDisconnect.PerformClick()
        Assert.Equal("Closed", Form.lblDatabase.Text)
        Assert.True(Form.cmdConnect.Enabled)
        Assert.False(Form.cmdDisconnect.Enabled)

        Form.cmdConnect.PerformClick()
        Assert.Equal("Open", Form.lblDatabase.Text)
        Assert.False(Form.cmdConnect.Enabled)
        ' Connect opens the same file again and lists both tables once more.
        Assert.Equal(2, Form.lstTables.Items.Count)
    End Sub

    <Fact>
    Public Sub CopyToClipboardCopiesEachBox()
        Form.Show()
        Form.txtOut.Text = "save code"
        Form.CopyToolStripButton1.PerformClick()
        Assert.Equal("save code", Clipboard.GetText())

        Form.txtLoad.Text = "load code"
        Form.cmdCopyLoadToClipboard.PerformClick()
        Assert.Equal("load code", Clipboard.GetText())
    End Sub

    <Fact>
    Public Sub AFileThatIsNoDatabaseIsLoggedAndListsNothing()
        ' The file exists but holds no database, so opening it should fail and be logged instead
        ' of listed.
        File.WriteAllText(Database, "this is no database")

        OpenDatabase(Database)

        Assert.Empty(Form.lstTables.Items)
        Assert.Contains("Routine: ConnectToDatabase", File.ReadAllText(ErrorLog))
    End Sub

End Class
