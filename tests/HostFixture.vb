' Test helper: a new database per test, the example host's start, and a watcher that answers the
' modal dialogs and message boxes the plug-in opens.
Imports System.Reflection
Imports TORTERIO.XMLStructure

''' <summary>
''' Derived fixtures inherit the SetUp and TearDown methods, so every test gets its own folder,
''' database and watcher run.
''' </summary>
Public MustInherit Class HostFixture
    ''' <summary>
    ''' Folder is a fresh temporary directory for each test; the database and the properties file
    ''' live inside it.
    ''' </summary>
    Protected Folder, DbFile, PropertiesFile As String
    Protected Db As TORTERIODataSource
    ''' <summary>
    ''' Message box texts in the order the watcher met them; tests mostly check the last one.
    ''' </summary>
    Protected Messages As New List(Of String)
    Protected Plugin As DocMain
    Protected HostForm As Form
    ''' <summary>
    ''' Dialog scripts keyed by form type, used first in first out; only the head of the queue is
    ''' ever compared with an open dialog.
    ''' </summary>
    Private ReadOnly m_Handlers As New Queue(Of KeyValuePair(Of Type, Action(Of Form)))
    Private ReadOnly m_Answers As New Queue(Of DialogResult)
    ''' <summary>
    ''' Forms already handled, so that a dialog still open on a later tick is not answered or closed
    ''' twice.
    ''' </summary>
    Private ReadOnly m_Seen As New HashSet(Of Form)
    ''' <summary>
    ''' An exception thrown inside a dialog script is kept here and rethrown in TearDown; thrown
    ''' inside the UI callback it would not reach the test.
    ''' </summary>
    Private m_DialogError As Exception
    ''' <summary>
    ''' A WinForms timer ticks on the UI thread whenever messages are pumped, including inside a
    ''' modal dialog's own loop, so dialogs are answered while the test code is blocked in
    ''' ShowDialog.
    ''' </summary>
    Private WithEvents m_Watcher As New Timer With {.Interval = 30}

    <SetUp>
    Public Sub CreateDatabase()
        ' The "N" format gives 32 hex digits without hyphens, so each test gets a unique folder
        ' name.
        Folder = Path.Combine(Path.GetTempPath(), "garlaren_" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(Folder)
        DbFile = Path.Combine(Folder, "test.db")
        PropertiesFile = Path.Combine(Folder, "host.properties")
        ' An empty properties file exists before any test writes to it.
        File.WriteAllText(PropertiesFile, "")
        Db = New TORTERIODataSource(DbFile)
        ' User id 1 with login "tester" is the user that Start logs in with; the rights rows and
        ' the document creator id 1 refer to it.
        Sql("insert into ixuser (id, name, pnr, [user]) values (1, 'Anna Tester', '4711', 'tester')")
        m_Watcher.Start()
    End Sub

    <TearDown>
    Public Sub StopWatching()
        ' Forms are closed before the watcher stops, so that a dialog opened while closing is
        ' still answered.
        CloseForms()
        m_Watcher.Stop()
        ' DocMain listens to the shared session event from its constructor on; a new test starts without the old listeners.
        GetType(SessionService).GetField("SessionValueChangedEvent", BindingFlags.NonPublic Or BindingFlags.Static).SetValue(Nothing, Nothing)
        ' The dialog error is raised only after all cleanup has run, so a failing script does not
        ' leave forms, the timer or event listeners behind for the next test.
        If m_DialogError IsNot Nothing Then Throw New Exception("Im Dialog: " & m_DialogError.Message, m_DialogError)
    End Sub

    Protected Sub CloseForms()
        ' The collection is copied first because closing a form removes it from OpenForms during
        ' the loop.
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
            f.Close()
        Next
        Application.DoEvents()
    End Sub

    Protected Sub Sql(text As String, ParamArray values() As Object)
        ' The values are passed along with the text; the calls here refer to them as @p0, @p1 and
        ' so on, in order.
        Db.ExcecuteNonQuery(text, values)
    End Sub

    Protected Function Query(text As String, ParamArray values() As Object) As DataTable
        Return Db.RunQuery(text, values)
    End Function

    Protected Sub Rights(modul As String, read As Boolean, write As Boolean, level As Integer, Optional liegid As String = Nothing, Optional hid As String = Nothing, Optional sgAdmin As Boolean = False)
        ' Values are positional in table order: user 1, module, property id, hierarchy id, then
        ' read, write and admin as 1 or 0, with the group level between write and admin.
        Sql("insert into T_HOST_RECHTE values (1, @p0, @p1, @p2, @p3, @p4, @p5, @p6)", modul, liegid, hid, If(read, 1, 0), If(write, 1, 0), level, If(sgAdmin, 1, 0))
    End Sub

    Protected Sub Category(id As Integer, name As String, word As String, Optional modul As String = "Dokumentenmanagement")
        ' The category name is stored a second time in upper case, and the word is entered under
        ' word id 1.
        Sql("insert into T_DOC_CAT values (@p0, @p1, @p2, @p3)", id, name, name.ToUpper, modul)
        Sql("insert into T_DOC_WORDTOCAT values (@p0, 1, @p1)", id, word)
    End Sub

    ''' <summary>A document (ixDoc + T_DOC_EXT, word 1) with its file path\label.ext.</summary>
    Protected Function Document(id As Integer, categoryID As Integer, rkvID As String, name As String, Optional ext As String = "txt", Optional content As String = "Inhalt", Optional hid As String = Nothing) As String
        ' For id 2 and the default extension this gives Folder\docs\doc2.txt.
        Dim file As String = Path.Combine(Folder, "docs", "doc" & id & "." & ext)
        Directory.CreateDirectory(Path.GetDirectoryName(file))
        ' With content Nothing no file is written, but the database rows are still inserted.
        If content IsNot Nothing Then IO.File.WriteAllText(file, content)
        ' Name and label are both "doc" plus the id, while the display name goes to T_DOC_EXT. The
        ' reference kind is "HID" only when a hierarchy id is given, and the creator is user 1.
        Sql("insert into ixDoc (id, path, name, label, ext, hid, rkv, rkvid, cruid, crdat) values (@p0, @p1, @p2, @p2, @p3, @p4, @p5, @p6, 1, @p7)",
            id, Path.GetDirectoryName(file), "doc" & id, ext, hid, If(hid Is Nothing, "RefID", "HID"), rkvID, New Date(2026, 12, 1, 10, 0, 0))
        Sql("insert into T_DOC_EXT (docid, categoryid, wid, rkv_id, bezeichnung, schlagwoerter, schlagwoerter2) values (@p0, @p1, 1, @p2, @p3, '', '')", id, categoryID, rkvID, name)
        Return file
    End Function

    ''' <summary>Starts the example host on the database and shows the plug-in.</summary>
    Protected Function Start(Optional properties As String = "") As DocMain
        ' Writing the file replaces any earlier properties, so a second Start in the same test
        ' begins from exactly these.
        File.WriteAllText(PropertiesFile, properties)
        Plugin = CType(TORTERIO.Host.Program.Start(DbFile, "tester", PropertiesFile), DocMain)
        Plugin.Dock = DockStyle.Fill
        ' The large host form leaves room for the grid to display its cells, which the drag test
        ' measures on screen.
        HostForm = New Form With {.Size = New Size(1400, 800)}
        HostForm.Controls.Add(Plugin)
        HostForm.Show()
        ' Pumping lets the plug-in finish its first load before the test reads any control.
        Pump()
        Return Plugin
    End Function

    Protected ReadOnly Property Uc As ucDocControl
        Get
            ' Single fails the test when the main panel holds no document control or more than
            ' one.
            Return Plugin.panMain.Controls.OfType(Of ucDocControl).Single
        End Get
    End Property

    Protected Function GridRows(grid As DataGridView, field As String) As List(Of String)
        ' The placeholder row for new entries has no bound item and is skipped.
        Return grid.Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow).Select(Function(r) CType(r.DataBoundItem, DataRowView)(field).ToString).ToList
    End Function

    Protected Sub Pump()
        ' Twenty rounds of message processing with 5 ms pauses give queued messages and the
        ' watcher's BeginInvoke calls at least about 100 ms to run.
        For i As Integer = 1 To 20
            Application.DoEvents()
            Threading.Thread.Sleep(5)
        Next
    End Sub

    ''' <summary>The next modal form of this type gets this action (which closes it).</summary>
    Protected Sub OnDialog(Of T As Form)(action As Action(Of T))
        ' The typed action is wrapped in a cast, and matching later uses IsInstanceOfType, so
        ' OnDialog(Of Form) accepts any dialog.
        m_Handlers.Enqueue(New KeyValuePair(Of Type, Action(Of Form))(GetType(T), Sub(f) action(CType(f, T))))
    End Sub

    ''' <summary>The answer to the next message box; without one, message boxes get Yes.</summary>
    Protected Sub Answer(result As DialogResult)
        m_Answers.Enqueue(result)
    End Sub

    ''' <summary>Answers a folder dialog with this folder.</summary>
    Protected Sub ChooseFolder(dialog As Form, folder As String)
        ' The OK click comes first; the path is then written into the private field of the owning
        ' FolderBrowserDialog, so the caller reads this folder.
        dialog.Controls.OfType(Of Button).First(Function(b) b.Text = "OK").PerformClick()
        Dim owner As Object = dialog.GetType.GetField("owner", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(dialog)
        GetType(FolderBrowserDialog).GetField("selectedPath", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(owner, folder)
    End Sub

    ''' <summary>Answers a file dialog with this file.</summary>
    Protected Sub ChooseFile(dialog As Form, file As String)
        ' The file name box is taken to be the first combo box with empty text.
        dialog.Controls.OfType(Of ComboBox).First(Function(c) c.Text = "").Text = file
        dialog.Controls.OfType(Of Button).First(Function(b) b.Text = "Save" OrElse b.Text = "Open").PerformClick()
    End Sub

    Protected Function OpenForm(Of T As Form)() As T
        ' Returns the most recently opened form of this type, or Nothing when none is open.
        Return Application.OpenForms.OfType(Of T).LastOrDefault
    End Function

    Private Sub m_Watcher_Tick(sender As Object, e As EventArgs) Handles m_Watcher.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
            ' Only visible modal forms that have not been handled yet are considered, so the host
            ' form and non-modal windows are left alone.
            If Not f.Visible OrElse Not f.Modal OrElse m_Seen.Contains(f) Then Continue For
            m_Seen.Add(f)
            If f.GetType.Name = "MessageBoxForm" Then
                ' The text is read from the message box form's private field because the form has
                ' no public member for it.
                Messages.Add(CStr(f.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)))
                ' Setting DialogResult on a modal form ends its dialog with that result; without a
                ' queued answer it is Yes.
                f.DialogResult = If(m_Answers.Count > 0, m_Answers.Dequeue, DialogResult.Yes)
            ElseIf m_Handlers.Count > 0 AndAlso m_Handlers.Peek.Key.IsInstanceOfType(f) Then
                ' Run after this tick, so that the timer can answer the dialogs the action opens.
                Dim action As Action(Of Form) = m_Handlers.Dequeue.Value
                f.BeginInvoke(New MethodInvoker(Sub()
                                                    Try
                                                        action(f)
                                                    Catch ex As Exception
                                                        m_DialogError = ex
                                                    Finally
                                                        ' The form is closed after the script unless the
                                                        ' script already closed or hid it; hiding therefore
                                                        ' keeps a form alive for later use.
                                                        If f.Visible Then f.Close()
                                                    End Try
                                                End Sub))
            Else
                ' Any other modal dialog is closed at once, so an unexpected dialog cannot block
                ' the test.
                f.Close()
            End If
        Next
    End Sub
End Class
