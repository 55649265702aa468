Option Strict On
Option Explicit On 
Imports System.IO
Public Class frmMain

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private client As New System.Net.WebClient
    Private url As String
    Private filename As String


    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If File.Exists("URL_log.txt") = True Then

            Dim reader As StreamReader

            reader = New StreamReader("URL_log.txt")

            Try
                Do Until reader.Peek = -1
                    ' Inserting each line at the top reverses the log, so the most recently logged
                    ' address is listed first.
                    URLs.Items.Insert(0, reader.ReadLine)
                Loop

            Finally
                reader.Close()
            End Try
        End If
    End Sub
    Private Sub btnDownload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDownload.Click
        ' DownloadFile runs on this thread, so the form stays unresponsive until it returns.
        Me.Text = "Downloading..."
        Try

            ' To download an internet file, the URL must be specified in the below code.
            url = URLs.Text 'Download URL

            ' The file name under which the destination file will be created on disk.
            filename = txtFileName.Text 'File name on HDD

            Dim dialog As DialogResult
            Dim overwrite As String
            If File.Exists(filename) = True Then
                dialog = MessageBox.Show("The File: " & filename & " aready exists. Would you like to overwrite it?", "File Exists", MessageBoxButtons.YesNoCancel)
            ElseIf File.Exists(filename) = False Then
                overwrite = "yes"
            End If

            ' dialog stays DialogResult.None for a new file, and overwrite stays Nothing for an
            ' existing one, so only Yes or a new file downloads; No and Cancel both skip.
            If dialog = Windows.Forms.DialogResult.Yes Or overwrite = "yes" Then
                ' The following line of code downloads the file using the method 
                ' 'DownloadFile()' of the System.Net.WebClient object. 
                client.DownloadFile(url, filename)
                MessageBox.Show("Download Complete!", "Done")

                Dim writer As New StreamWriter("URL_log.txt", True)

                ' The list holds every logged address, so this check keeps the log free of
                ' exact-match duplicates across sessions.
                If URLs.Items.Contains(url) = False Then
                    writer.WriteLine(url)
                    URLs.Items.Insert(0, url)
                End If

                writer.Close()
                If Out.Checked = True Then
                    Dim reader As StreamReader

                    reader = New StreamReader(filename)
                    txtOutput.Text = reader.ReadToEnd
                    reader.Close()
                ElseIf NoOut.Checked = True Then
                    txtOutput.Text = "Output Disabled"
                End If

            End If
        Catch ex As Exception When TypeOf ex Is System.Net.WebException OrElse TypeOf ex Is ArgumentException
            MessageBox.Show("Invalid url, prefix, or file path. This program does not work on FTP's.", "Error")
        Catch ex As FileNotFoundException
            MessageBox.Show("Output file was not found.", "Error")
        End Try
        Me.Text = "Meldero Downloads"
    End Sub

    ''' <summary>
    ''' Keeps the output box sized to the form.
    ''' </summary>
    Private Sub frmMain_SizeChanged(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.SizeChanged
        txtOutput.Width = Me.Width - 7
        txtOutput.Height = Me.Height - 87
    End Sub
End Class
