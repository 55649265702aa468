Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents txtOutput As System.Windows.Forms.TextBox
    Friend WithEvents txtFileName As System.Windows.Forms.TextBox
    Friend WithEvents btnDownload As System.Windows.Forms.Button
    Friend WithEvents URLs As System.Windows.Forms.ComboBox
    Friend WithEvents Out As System.Windows.Forms.RadioButton
    Friend WithEvents NoOut As System.Windows.Forms.RadioButton
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.btnDownload = New System.Windows.Forms.Button
        Me.txtOutput = New System.Windows.Forms.TextBox
        Me.txtFileName = New System.Windows.Forms.TextBox
        Me.Out = New System.Windows.Forms.RadioButton
        Me.NoOut = New System.Windows.Forms.RadioButton
        Me.URLs = New System.Windows.Forms.ComboBox
        Me.SuspendLayout()
        '
        'btnDownload
        '
        Me.btnDownload.Location = New System.Drawing.Point(168, 24)
        Me.btnDownload.Name = "btnDownload"
        Me.btnDownload.TabIndex = 0
        Me.btnDownload.Text = "Download"
        '
        'txtOutput
        '
        Me.txtOutput.AcceptsReturn = True
        Me.txtOutput.AcceptsTab = True
        Me.txtOutput.AutoSize = False
        Me.txtOutput.Location = New System.Drawing.Point(0, 54)
        Me.txtOutput.MaxLength = 999999
        Me.txtOutput.Multiline = True
        Me.txtOutput.Name = "txtOutput"
        Me.txtOutput.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtOutput.Size = New System.Drawing.Size(488, 128)
        Me.txtOutput.TabIndex = 1
        Me.txtOutput.Text = "Output"
        Me.txtOutput.WordWrap = False
        '
        'txtFileName
        '
        Me.txtFileName.Location = New System.Drawing.Point(0, 24)
        Me.txtFileName.Name = "txtFileName"
        Me.txtFileName.Size = New System.Drawing.Size(160, 20)
        Me.txtFileName.TabIndex = 3
        Me.txtFileName.Text = "File name of the receiving file"
        '
        'Out
        '
        Me.Out.Location = New System.Drawing.Point(256, 24)
        Me.Out.Name = "Out"
        Me.Out.TabIndex = 4
        Me.Out.Text = "Show Output"
        '
        'NoOut
        '
        Me.NoOut.Checked = True
        Me.NoOut.Location = New System.Drawing.Point(360, 24)
        Me.NoOut.Name = "NoOut"
        Me.NoOut.Size = New System.Drawing.Size(120, 24)
        Me.NoOut.TabIndex = 5
        Me.NoOut.TabStop = True
        Me.NoOut.Text = "Don't Show Output"
        '
        'URLs
        '
        Me.URLs.Dock = System.Windows.Forms.DockStyle.Top
        Me.URLs.Location = New System.Drawing.Point(0, 0)
        Me.URLs.MaxDropDownItems = 20
        Me.URLs.Name = "URLs"
        Me.URLs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.URLs.Size = New System.Drawing.Size(488, 21)
        Me.URLs.TabIndex = 6
        '
        'frmMain
        '
        Me.AcceptButton = Me.btnDownload
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(488, 182)
        Me.Controls.Add(Me.URLs)
        Me.Controls.Add(Me.NoOut)
        Me.Controls.Add(Me.Out)
        Me.Controls.Add(Me.txtFileName)
        Me.Controls.Add(Me.txtOutput)
        Me.Controls.Add(Me.btnDownload)
        Me.MinimumSize = New System.Drawing.Size(496, 88)
        Me.Name = "frmMain"
        Me.Text = "Meldero Downloads"
        Me.ResumeLayout(False)

    End Sub

End Class
