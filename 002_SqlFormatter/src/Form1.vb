' A Windows form that opens a Jet database file through OLE DB, lists its tables with their column
' names, and writes Visual Basic source text for saving or loading one record of a chosen table.
' On load it restores the last database path from an INI setting. Browsing or Connect opens the
' connection and fills lstTables. Double-clicking a table fills lstFields with its columns, all
' checked. The two generator buttons turn the checked fields into insert/update code in txtOut and
' select code in txtLoad. The generated text expects a MyStructure object with an ID property, a
' command variable cmd and a connection db wherever it is pasted.
Imports System.IO

Namespace SqlFormatter
Public Class Form1

    ''' <summary>
    ''' Passed to WriteToErrorLog so every log entry names this form.
    ''' </summary>
    Private msModuleName As String = "Form1"

    ''' <summary>
    ''' Declared WithEvents so db_StateChange receives its StateChange events. It is created on
    ''' demand in ConnectToDatabase and set back to Nothing by DisconnectNow.
    ''' </summary>
    Public WithEvents MyDB As OleDb.OleDbConnection

    ''' <summary>
    ''' The current database file. It is read from the INI file on load, replaced ByRef by
    ''' BrowseMyFile, and written back to the INI file only after a successful connect.
    ''' </summary>
    Private gsDatabasePath As String = ""

    ''' <summary>
    ''' The log sits beside the executable and is named after the assembly.
    ''' </summary>
    Public gsErrorLogFile As String = My.Application.Info.DirectoryPath & "\" & My.Application.Info.AssemblyName & "_ErrorLog.txt"

    ''' <summary>
    ''' Returns True only when the file exists and Open succeeds. An empty argument falls back to
    ''' gsDatabasePath. A missing file returns False with nothing logged. An exception is logged and
    ''' leaves the result False.
    ''' </summary>
    Public Function ConnectToDatabase(Optional ByVal MyDatabasePath As String = "") As Boolean
        Try

            ConnectToDatabase = False

            If MyDB Is Nothing Then
                MyDB = New OleDb.OleDbConnection
            End If

            ' An open connection is closed first, so that the database opened is the one the path names.
            If MyDB.State = ConnectionState.Open Then
                MyDB.Close()
            End If

            If MyDatabasePath = "" Then
                MyDatabasePath = gsDatabasePath
            End If

            If File.Exists(MyDatabasePath) Then
                MyDB.ConnectionString = "PROVIDER=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyDatabasePath
                MyDB.Open()
                ConnectToDatabase = True
            End If

        Catch ex As Exception
            WriteToErrorLog(msModuleName, "ConnectToDatabase", ex.Message, Erl)
        End Try
    End Function

    ''' <summary>
    ''' MyDB has not been created yet at this point, so CheckState leaves the label and buttons as
    ''' the designer set them.
    ''' </summary>
    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Text = My.Application.Info.AssemblyName & ", v." & My.Application.Info.Version.ToString

        gsDatabasePath = ReadIni("Settings", "gsDatabasePath", "", "")

        CheckState()

    End Sub

    Private Sub DoTheWork()
        Try

            Dim Out As String
            Out = ""

            ' In the generated code an ID of 0 means a new record is inserted; any other ID
            ' updates the row with that ID.
            Out = Out & "Dim bDoInsert As Boolean = (MyStructure.ID = 0)" & vbCrLf
            Out = Out & vbCrLf

            Out = Out & "Dim sSQL As String = """"" & vbCrLf
            Out = Out & "If bDoInsert Then" & vbCrLf
            Out = Out & "   sSQL = sSQL & "" INSERT INTO " & txtTable.Text & " """ & vbCrLf

            Dim SelectedFields As String
            SelectedFields = ""

            Dim SelectedFields_a() As String

            For Each Itm As ListViewItem In lstFields.Items
                If Itm.Checked Then
                    ' The checked names are joined with CRLF here and split apart again below.
                    SelectedFields = SelectedFields & Itm.Text & vbCrLf
                End If
            Next

            ' Splitting on both CR and LF leaves an empty piece between each pair, and
            ' RemoveEmptyEntries drops it, so only names remain.
            SelectedFields_a = SelectedFields.Split(vbCrLf.ToCharArray, StringSplitOptions.RemoveEmptyEntries)

            If chkSort.Checked Then
                ' This sorts only the generated order. The order of items in lstFields is not
                ' changed.
                Array.Sort(SelectedFields_a)
            End If

            Dim InsertNames As String
            Dim InsertValue As String
            Dim UpdateNames As String
            Dim AddParameters As String
            Dim i As Integer

            InsertNames = ""
            InsertValue = ""
            UpdateNames = ""
            AddParameters = ""

            i = 0
            For Each SelectedField As String In SelectedFields_a
                i = i + 1
                InsertNames = InsertNames & "[" & SelectedField.Trim & "], "
                InsertValue = InsertValue & "@" & SelectedField.Trim & ", "
                UpdateNames = UpdateNames & "[" & SelectedField.Trim & "] = @" & SelectedField.Trim & ", "

                ' The parameter lines follow the same order as the @ placeholders, which matters
                ' because OLE DB binds parameters by position.
                AddParameters = AddParameters & "cmd.Parameters.AddWithValue(""@" & SelectedField.Trim & """, MyStructure." & SelectedField.Trim & ")" & vbCrLf

            Next

            ' This cuts the trailing ", " from each list, so "[ID], [Name], " becomes "[ID],
            ' [Name]". If no field is checked the string is empty and Substring throws. The Catch
            ' then logs the error and leaves txtOut as it was.
            InsertNames = InsertNames.Substring(0, InsertNames.Length - 2).Trim
            InsertValue = InsertValue.Substring(0, InsertValue.Length - 2).Trim
            UpdateNames = UpdateNames.Substring(0, UpdateNames.Length - 2).Trim

            Out = Out & "   sSQL = sSQL & "" ( " & InsertNames & " ) """ & vbCrLf
            Out = Out & "   sSQL = sSQL & "" VALUES ( " & InsertValue & " ) """ & vbCrLf

            Out = Out & "Else" & vbCrLf
            Out = Out & "   sSQL = sSQL & "" UPDATE " & txtTable.Text & " SET """ & vbCrLf
            Out = Out & "   sSQL = sSQL & "" " & UpdateNames & " """ & vbCrLf
            ' The ID is joined into the SQL text when the generated code runs, so no parameter is
            ' added for it. It comes after all field parameters.
            Out = Out & "   sSQL = sSQL & "" WHERE [ID] = "" & MyStructure.ID & ""  """ & vbCrLf
            Out = Out & "End If" & vbCrLf
            Out = Out & vbCrLf

            Out = Out & "cmd = New OleDb.OleDbCommand(sSQL, db)" & vbCrLf
            Out = Out & vbCrLf
            Out = Out & AddParameters & vbCrLf
            Out = Out & vbCrLf
            Out = Out & "cmd.ExecuteNonQuery()" & vbCrLf
            Out = Out & vbCrLf
            Out = Out & "If bDoInsert Then" & vbCrLf
            Out = Out & "   MyStructure.ID = GetIdFromCommand(cmd)" & vbCrLf
            Out = Out & "End If" & vbCrLf
            Out = Out & vbCrLf
            ' The generated code sets OK to True only when the record ends up with a positive ID,
            ' including the ID read back after an insert.
            Out = Out & "If MyStructure.ID > 0 Then" & vbCrLf
            Out = Out & "   OK = True" & vbCrLf
            Out = Out & "End If" & vbCrLf
            Out = Out & vbCrLf

            ' txtOut is replaced only once the whole text has been built without error.
            txtOut.Text = Out

        Catch ex As Exception
            WriteToErrorLog(msModuleName, "DoTheWork", ex.Message, Erl)
        End Try
    End Sub

    ''' <summary>
    ''' Despite its name, this toolbar button runs the save-code generator.
    ''' </summary>
    Private Sub OpenToolStripButton_Click(sender As Object, e As EventArgs) Handles OpenToolStripButton.Click
        DoTheWork()
    End Sub

    ''' <summary>
    ''' Copy To Clipboard, on either tool bar, copies the box below it.
    ''' </summary>
    Private Sub CopyToClipboard_Click(sender As Object, e As EventArgs) Handles CopyToolStripButton1.Click, cmdCopyLoadToClipboard.Click
        Try
            ' The sender picks the box. Clipboard.SetText throws on an empty string, so copying an
            ' empty box is logged rather than shown.
            Clipboard.SetText(If(sender Is CopyToolStripButton1, txtOut.Text, txtLoad.Text))
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "CopyToClipboard_Click", ex.Message, Erl)
        End Try
    End Sub

    Private Sub lstTables_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstTables.SelectedIndexChanged
    End Sub

    ''' <summary>
    ''' SubItems(1) holds the comma-joined column names that ConnectToDB stored for each table.
    ''' Every column starts checked.
    ''' </summary>
    Private Sub lstTables_DoubleClick(sender As Object, e As EventArgs) Handles lstTables.DoubleClick

        If lstTables.SelectedItems.Count > 0 Then
            lstFields.Items.Clear()
            txtTable.Text = lstTables.SelectedItems(0).Text

            Dim sFelds() As String
            sFelds = lstTables.SelectedItems(0).SubItems(1).Text.Split(New [Char]() {","c})

            Dim MyListViewItem As ListViewItem
            For Each MyFeld As String In sFelds
                MyListViewItem = New ListViewItem
                MyListViewItem.Text = MyFeld
                MyListViewItem.Checked = True
                lstFields.Items.Add(MyListViewItem)
            Next

            If chkSort.Checked Then
                ' ForceAscending makes the result ascending regardless of the list's previous sort
                ' order.
                SortMyListViewByColumn(lstFields, 0, True)
            End If

        End If
    End Sub

    ''' <summary>
    ''' With ForceAscending the list is always sorted ascending. Otherwise each call flips between
    ''' ascending and descending. The new comparer must be assigned before Sort so that it uses the
    ''' chosen order.
    ''' </summary>
    Public Sub SortMyListViewByColumn(ByVal MyListView As ListView, ByVal SortColumn As Integer, Optional ByVal ForceAscending As Boolean = False)
        Try
            If ForceAscending = True Then
                MyListView.Sorting = SortOrder.Ascending
            Else
                If MyListView.Sorting = SortOrder.Ascending Then
                    MyListView.Sorting = SortOrder.Descending
                Else
                    MyListView.Sorting = SortOrder.Ascending
                End If
            End If
            MyListView.ListViewItemSorter = _
             New ListViewItemComparer(SortColumn, _
             MyListView.Sorting)
            MyListView.Sort()
        Catch ex As Exception
            ' Failures here are only printed to debug output, not written to the error log.
            Debug.Print(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Orders ListView items by the text of one column using a culture-sensitive String.Compare.
    ''' Descending order negates that result.
    ''' </summary>
    Public Class ListViewItemComparer
        Implements IComparer
        Private col As Integer
        Private order As SortOrder

        Public Sub New()
            col = 0
            order = SortOrder.Ascending
        End Sub

        Public Sub New(ByVal column As Integer, ByVal order As SortOrder)
            col = column
            Me.order = order
        End Sub

        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
            Dim returnVal As Integer = -1

            ' SubItems(col) throws if an item has fewer sub-items than col + 1. The only call here
            ' uses column 0.
            returnVal = [String].Compare(CType(x, ListViewItem).SubItems(col).Text, (CType(y, ListViewItem).SubItems(col).Text))

            If (Me.order = SortOrder.Descending) Then returnVal *= -1

            Return returnVal
        End Function
    End Class

    ''' <summary>
    ''' An existing file preselects its folder and name. An empty path starts in StartingDir, or the
    ''' Desktop if none is given. A non-empty path to a missing file leaves the dialog's defaults.
    ''' sFilePath changes and True is returned only when the user presses OK.
    ''' </summary>
    Public Function BrowseMyFile( _
     ByVal OpenFileDialog As OpenFileDialog, _
     ByRef sFilePath As String, _
     Optional ByVal StartingDir As String = "" _
     ) As Boolean
        Try

            BrowseMyFile = False

            If sFilePath.Trim <> "" Then
                Dim fInfo As New IO.FileInfo(sFilePath)
                If fInfo.Exists Then
                    OpenFileDialog.InitialDirectory = fInfo.Directory.ToString
                    OpenFileDialog.FileName = fInfo.Name
                End If
                fInfo = Nothing
            Else
                If StartingDir <> "" Then
                    OpenFileDialog.InitialDirectory = StartingDir
                Else
                    OpenFileDialog.InitialDirectory = _
                     Environment.GetFolderPath(Environment.SpecialFolder.Desktop)
                End If
                OpenFileDialog.FileName = ""
            End If

            If OpenFileDialog.ShowDialog() = DialogResult.OK Then
                sFilePath = OpenFileDialog.FileName
                BrowseMyFile = True
            End If

        Catch ex As Exception
            WriteToErrorLog(msModuleName, "BrowseMyFile", ex.Message, Erl)
        End Try
    End Function

    Private Sub cmdOpenDatabase_Click(sender As Object, e As EventArgs) Handles cmdOpenDatabase.Click
        Try
            Dim ofd As New OpenFileDialog

            ' gsDatabasePath is passed ByRef, so the chosen file is already the current path when
            ' ConnectToDB runs.
            If BrowseMyFile(ofd, gsDatabasePath, "") Then
                ConnectToDB()
            End If

        Catch ex As Exception
            WriteToErrorLog(msModuleName, "cmdOpenDatabase_Click", ex.Message, Erl)
        End Try
    End Sub

    ''' <summary>
    ''' Builds one text block, prints it to debug output and appends it to gsErrorLogFile. Any
    ''' failure while writing returns False and is swallowed, so logging never raises into the
    ''' caller's Catch.
    ''' </summary>
    Function WriteToErrorLog(ByVal sModulemName As String, ByVal sRoutine As String, ByVal sText As String, Optional ByVal ERL As Long = 0) As Boolean
        Try
            WriteToErrorLog = False

            Dim Text As String = ""
            Text = Text & "Date/Time: " & Format(Now(), "yyyy-MM-dd HH:mm:ss") & vbCrLf
            Text = Text & "Module Name: " & sModulemName & vbCrLf
            Text = Text & "Routine: " & sRoutine & vbCrLf
            Text = Text & "Line Number: " & ERL & vbCrLf
            Text = Text & "Message: " & sText & vbCrLf
            Text = Text & "----------------------------------------------" & vbCrLf & vbCrLf

            Debug.Print(Text)

            Dim fInfo As IO.FileInfo
            fInfo = New IO.FileInfo(gsErrorLogFile)

            Dim oWrite As IO.StreamWriter

            If fInfo.Exists Then
                ' File.AppendText also creates a missing file, so both branches give a writer
                ' positioned after any existing text.
                oWrite = File.AppendText(gsErrorLogFile)
            Else
                oWrite = File.CreateText(gsErrorLogFile)
            End If

            ' The extra CRLF adds a blank line between entries.
            oWrite.Write(Text & vbCrLf)
            oWrite.Flush()
            oWrite.Close()
            oWrite = Nothing

            WriteToErrorLog = True

        Catch ex As Exception
            WriteToErrorLog = False
        End Try

    End Function

    ''' <summary>
    ''' When Open, only Disconnect is enabled. When Closed, only Connect is enabled. Any other state
    ''' disables both. Nothing is done while MyDB is Nothing. Errors are logged under the routine
    ''' name "db_StateChange".
    ''' </summary>
    Private Sub CheckState()
        Try
            If MyDB Is Nothing Then
            Else
                lblDatabase.Text = MyDB.State.ToString

                cmdConnect.Enabled = MyDB.State = ConnectionState.Closed
                cmdDisconnect.Enabled = MyDB.State = ConnectionState.Open

            End If
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "db_StateChange", ex.Message, Erl)
        End Try
    End Sub

    Private Sub db_StateChange(sender As Object, e As StateChangeEventArgs) Handles MyDB.StateChange
        CheckState()
    End Sub

    ''' <summary>
    ''' Opens MyDB, then opens a separate ADO connection to the same file to read its schema through
    ''' an ADOX catalog. Each table with at least one column becomes a row whose second column holds
    ''' its column names. The path is saved to the INI file only after MyDB opened.
    ''' </summary>
    Private Sub ConnectToDB()
        Try
            If ConnectToDatabase(gsDatabasePath) Then

                lstTables.Items.Clear()

                Dim LocalcmLookup As New ADODB.Connection
                LocalcmLookup.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Persist Security Info=False;Data Source=" & gsDatabasePath
                LocalcmLookup.Open()

                Dim cat As New ADOX.Catalog
                cat.ActiveConnection = LocalcmLookup

                ' C and J are declared by the For statements themselves.
                For C = 0 To cat.Tables.Count - 1
                    If cat.Tables(C).Columns.Count > 0 Then

                        Dim lstItem As ListViewItem

                        lstItem = lstTables.Items.Add(cat.Tables(C).Name)

                        Dim sFieldNames As String
                        sFieldNames = ""
                        For J = 0 To cat.Tables(C).Columns.Count - 1
                            sFieldNames = sFieldNames & cat.Tables(C).Columns(J).Name & ","
                        Next

                        If sFieldNames.Length > 0 Then
                            ' This drops the trailing comma, so "ID,Name," becomes "ID,Name".
                            sFieldNames = sFieldNames.Substring(0, sFieldNames.Length - 1)
                        End If

                        lstItem.SubItems.Add(sFieldNames)

                    End If
                Next

                ' Only the schema connection is closed. MyDB stays open for the state display.
                LocalcmLookup.Close()

                CheckState()

                'save the db path
                WriteIni("Settings", "gsDatabasePath", gsDatabasePath, "")
            End If

        Catch ex As Exception
            WriteToErrorLog(msModuleName, "ConnectToDB", ex.Message, Erl)
        End Try
    End Sub

    ''' <summary>
    ''' Close raises StateChange, so the label and buttons are updated before the reference is
    ''' dropped. With MyDB set to Nothing, the next ConnectToDatabase creates a fresh connection.
    ''' </summary>
    Private Sub DisconnectNow()
        If MyDB Is Nothing Then
        Else
            MyDB.Close()
            MyDB.Dispose()
            MyDB.ResetState()
            MyDB = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Sets every field's check box to the same value. The next generator run then uses either all
    ''' fields or none.
    ''' </summary>
    Private Sub CheckOrUncheck(ByVal DoCheck As Boolean)
        Try
            For Each itm As ListViewItem In lstFields.Items
                itm.Checked = DoCheck
            Next
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "CheckOrUncheck", ex.Message, Erl)
        End Try
    End Sub

    Private Sub cmdSelectAll_Click(sender As Object, e As EventArgs) Handles cmdSelectAll.Click
        CheckOrUncheck(True)
    End Sub

    Private Sub cmdNone_Click(sender As Object, e As EventArgs) Handles cmdNone.Click
        CheckOrUncheck(False)
    End Sub

    Private Sub cmdDisconnect_Click(sender As Object, e As EventArgs) Handles cmdDisconnect.Click
        DisconnectNow()
    End Sub

    Private Sub cmdConnect_Click(sender As Object, e As EventArgs) Handles cmdConnect.Click
        ConnectToDB()
    End Sub

    ''' <summary>
    ''' Builds load code that reads the record with the current ID. Each checked field, for example
    ''' Name, gives "MyStructure.Name = MyReader.Item("Name")". The lines follow lstFields' display
    ''' order without a further sort. Unlike DoTheWork, an empty selection still produces code, with
    ''' an empty loop body.
    ''' </summary>
    Private Sub MakeTheLoad()
        Try

            Dim Out As String
            Out = ""

            Out = Out & "Dim sSQL As String = """"" & vbCrLf
            Out = Out & "sSQL = sSQL & "" SELECT *  """ & vbCrLf
            Out = Out & "sSQL = sSQL & "" FROM " & txtTable.Text & " """ & vbCrLf
            ' The WHERE clause uses Access-style nested parentheses. MyStructure.ID is joined into
            ' the text when the generated code runs.
            Out = Out & "sSQL = sSQL & "" WHERE (((" & txtTable.Text & ".ID)= "" & MyStructure.ID & "")) """ & vbCrLf
            Out = Out & vbCrLf

            Out = Out & "cmd = New OleDb.OleDbCommand(sSQL, db)" & vbCrLf
            Out = Out & "MyReader = cmd.ExecuteReader" & vbCrLf
            Out = Out & "Dim i As Integer = 0" & vbCrLf
            Out = Out & "If MyReader.HasRows Then" & vbCrLf
            Out = Out & "   Do While (MyReader.Read())" & vbCrLf
            Out = Out & vbCrLf

            For Each itm As ListViewItem In lstFields.Items
                If itm.Checked Then
                    Out = Out & "       MyStructure." & itm.Text & " = MyReader.Item(""" & itm.Text & """)" & vbCrLf
                End If
            Next

            Out = Out & "   Loop" & vbCrLf
            Out = Out & "End If" & vbCrLf
            Out = Out & vbCrLf

            ' txtLoad is replaced only once the whole text has been built without error.
            txtLoad.Text = Out

        Catch ex As Exception
            WriteToErrorLog(msModuleName, "MakeTheLoad", ex.Message, Erl)
        End Try
    End Sub

    Private Sub cmdMakeLoad_Click(sender As Object, e As EventArgs) Handles cmdMakeLoad.Click
        MakeTheLoad()
    End Sub

End Class
End Namespace
