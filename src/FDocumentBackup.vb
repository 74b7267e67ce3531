' Copies document files listed in a data table into a chosen target folder, rebuilding their
' subfolders below a configured root. The constructor keeps the data source and presets a target
' path, and the folder button can replace that path. Start loads the rows, walks them while
' advancing a progress form, and builds a text log. At the end the log and the copied and missing
' counts go to that form. Files are copied only while the copy checkbox is set, so unchecked runs
' just log the planned targets.
Imports System.IO
Imports TORTERIO
Imports TORTERIO.BLL
Imports TORTERIO.XMLStructure

Public Class FDocumentBackup



    ''' <summary>
    ''' Empty means Start loads every document; otherwise the string goes unchanged to
    ''' GetAlleDokumenteByDocIDs, so it must be set before Start in whatever format that method
    ''' expects.
    ''' </summary>
    Property pDocIDs As String = ""

    Private m_ds As TORTERIODataSource

    Sub New(ds As TORTERIODataSource)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
        m_ds = ds
        tbPfad.Text = "D:\Tmp\DocBackup"
        ' Start is usable at once because a default target path is already filled in.
        cmdStart.Enabled = True

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

    End Sub

    Private Sub cmdPfadauswahl_Click(sender As Object, e As EventArgs) Handles cmdPfadauswahl.Click


        Try
            Dim dirDlg As New FolderBrowserDialog

            ' The dialog result is ignored: whatever SelectedPath holds replaces the text box, and
            ' an empty value disables Start below.
            dirDlg.ShowDialog()
            tbPfad.Text = dirDlg.SelectedPath

            If tbPfad.Text <> String.Empty Then
                cmdStart.Enabled = True
            Else
                cmdStart.Enabled = False
            End If
        Catch ex As Exception
            LogHandler.ShowError(GetType(FDocumentBackup), "Fehler bei der Pfadauswahl " & vbNewLine & ex.Message, ex)
        End Try


    End Sub

    Public Sub cmdStart_Click(sender As Object, e As EventArgs) Handles cmdStart.Click

        Try
            Dim log As String = ""

            Dim zielpfad As String = tbPfad.Text
            Dim zieldatei As String = ""
            Dim zaehlerExport As Integer = 0
            Dim zaehlerNichtGefunden As Integer = 0

            ' Each document path is cut against this root to get its relative subfolder; "C:\temp"
            ' is the default passed when the property yields none.
            Dim rootpathOrg As String = PropertyService.Get(Of String)("RKVView.FMSTree.LiegRootPath", "C:\temp")

            Dim dt As DataTable
            Dim counter As Integer = 0


            If pDocIDs = String.Empty Then
                dt = FMDocuments.GetAlleDokumente(m_ds)
            Else
                dt = FMDocuments.GetAlleDokumenteByDocIDs(m_ds, pDocIDs)
            End If

            ' The bar spans all loaded rows, even when the count limit below stops the loop early.
            Dim pf As New FProgressform(0, dt.Rows.Count)
            pf.Show()

            For Each dr As DataRow In dt.Rows
                counter += 1
                ' With the limit set, only the first nupdown.Value rows are handled. For example,
                ' a value of 10 exits when counter reaches 11, so later rows get no log entry.
                If chkAnzahl.Checked = True Then
                    If counter > nupdown.Value Then
                        Exit For
                    End If
                End If
                Dim src As String = System.IO.Path.Combine(dr.Item("path"), dr.Item("label") & "." & dr.Item("ext").ToString)
                Dim src_backup As String = src

                ' Fallback source: the path itself plus the extension. src_backup keeps the first
                ' candidate for the not-found log line.
                If Not File.Exists(src) Then
                    src = dr.Item("path") & "." & dr.Item("ext").ToString
                End If

                If File.Exists(src) Then

                    Try




                        ' Swapping the root keeps the subfolder structure: root "C:\temp", path
                        ' "C:\temp\A\B", target "E:\Bak" gives "E:\Bak\A\B\label.ext". The root
                        ' matches in any letter case; a path outside it goes whole below the target,
                        ' "D:\A" as "E:\Bak\D\A".
                        Dim unterordner As String = dr.Item("path").ToString
                        unterordner = If(unterordner.StartsWith(rootpathOrg, StringComparison.OrdinalIgnoreCase), unterordner.Substring(rootpathOrg.Length), unterordner.Replace(":", ""))
                        ' Leading separators are trimmed because Path.Combine drops zielpfad when
                        ' the second part is rooted, as "\A\B" is.
                        zieldatei = System.IO.Path.Combine(System.IO.Path.Combine(zielpfad, unterordner.TrimStart("\"c, "/"c)), dr.Item("label") & "." & dr.Item("ext").ToString)


                        log &= "rootpath: " & rootpathOrg & vbNewLine
                        log &= "path: " & dr.Item("path").ToString & vbNewLine
                        log &= "Zielordner: " & zielpfad & vbNewLine
                        log &= "Zieldatei: " & zieldatei & vbNewLine


                        ' A failure here is shown to the user but the loop goes on. The copy below
                        ' then fails and is logged.
                        Try
                            If Not System.IO.Directory.Exists(System.IO.Path.GetDirectoryName(zieldatei)) Then
                                System.IO.Directory.CreateDirectory(System.IO.Path.GetDirectoryName(zieldatei))
                                log &= "Verzeichnis erstellt " & System.IO.Path.GetDirectoryName(zieldatei) & vbNewLine
                            End If

                        Catch ex As Exception
                            LogHandler.ShowError(GetType(FDocumentBackup), "Fehler beim Erstellen des Verzeichnis " & System.IO.Path.GetDirectoryName(zieldatei) & vbNewLine & ex.Message, ex)
                        End Try

                        If chkCopyAktiv.Checked = True Then

                            ' File.Copy without overwrite throws if the target exists. That row is
                            ' logged by the outer catch and not counted.
                            System.IO.File.Copy(src, zieldatei)
                            log &= "Dokument kopiert " & zieldatei & vbNewLine
                            zaehlerExport += 1
                        End If

                    Catch ex As Exception
                        log &= "Fehler beim Kopieren: Zieldatei: " & zieldatei & " " & ex.Message & vbNewLine
                    End Try
                Else
                    log &= "Dokument nicht vorhanden Docid=" & dr.Item("docid") & " Pfad:" & src_backup & vbNewLine
                    zaehlerNichtGefunden = zaehlerNichtGefunden + 1
                End If
                ' Progress advances for found and missing rows alike.
                pf.ProgressValue += 1
            Next


            log &= "Anzahl Kopierte Dokumente: " & zaehlerExport & vbNewLine
            log &= "Anzahl der nicht gefundenen Dokumente: " & zaehlerNichtGefunden & vbNewLine

            pf.AusgabeText = log

            ' Per-file errors never reach here; they appear only in the log on the progress form.
            MsgBox("Import erfolgreich", vbInformation + vbOKOnly)
        Catch ex As Exception
            ' Errors outside the per-file handling, such as loading the table, end the whole run.
            LogHandler.ShowError(GetType(FDocumentBackup), "Fehler beim Erstellen des Backups " & vbNewLine & ex.Message, ex)
        End Try
    End Sub
    'Log199: (4543) Backup der Dokumente
    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub


End Class
