Partial Class frmExport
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
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents sbsearch As System.Windows.Forms.StatusBar
    Friend WithEvents pnldatabase As System.Windows.Forms.StatusBarPanel
    Friend WithEvents PMAX As System.Windows.Forms.StatusBarPanel
    Friend WithEvents pnlcount As System.Windows.Forms.StatusBarPanel
    Friend WithEvents SaveMARCFileDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents gpbExport As System.Windows.Forms.GroupBox
    Friend WithEvents btnBrowse As System.Windows.Forms.Button
    Friend WithEvents btnExport As System.Windows.Forms.Button
    Friend WithEvents txtEndRecNo As System.Windows.Forms.TextBox
    Friend WithEvents txtstrtRecNo As System.Windows.Forms.TextBox
    Friend WithEvents lblEndRecNo As System.Windows.Forms.Label
    Friend WithEvents lblStrtRecNo As System.Windows.Forms.Label
    Friend WithEvents txtMARCfile As System.Windows.Forms.TextBox
    Friend WithEvents lblMarcfile As System.Windows.Forms.Label
    Friend WithEvents btnExit As System.Windows.Forms.Button
    Friend WithEvents tmrProcRec As System.Windows.Forms.Timer
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.SaveMARCFileDialog = New System.Windows.Forms.SaveFileDialog
        Me.gpbExport = New System.Windows.Forms.GroupBox
        Me.lblEndRecNo = New System.Windows.Forms.Label
        Me.lblStrtRecNo = New System.Windows.Forms.Label
        Me.lblMarcfile = New System.Windows.Forms.Label
        Me.btnBrowse = New System.Windows.Forms.Button
        Me.btnExport = New System.Windows.Forms.Button
        Me.txtEndRecNo = New System.Windows.Forms.TextBox
        Me.txtstrtRecNo = New System.Windows.Forms.TextBox
        Me.txtMARCfile = New System.Windows.Forms.TextBox
        Me.btnExit = New System.Windows.Forms.Button
        Me.tmrProcRec = New System.Windows.Forms.Timer(Me.components)
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker
        Me.sbsearch = New System.Windows.Forms.StatusBar
        Me.pnldatabase = New System.Windows.Forms.StatusBarPanel
        Me.PMAX = New System.Windows.Forms.StatusBarPanel
        Me.pnlcount = New System.Windows.Forms.StatusBarPanel
        Me.gpbExport.SuspendLayout()
        CType(Me.pnldatabase, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PMAX, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlcount, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SaveMARCFileDialog
        '
        Me.SaveMARCFileDialog.FileName = "doc1"
        Me.SaveMARCFileDialog.Filter = "All Files |*.*|Text Files *.txt|*.txt"
        '
        'gpbExport
        '
        Me.gpbExport.Controls.Add(Me.lblEndRecNo)
        Me.gpbExport.Controls.Add(Me.lblStrtRecNo)
        Me.gpbExport.Controls.Add(Me.lblMarcfile)
        Me.gpbExport.Controls.Add(Me.btnBrowse)
        Me.gpbExport.Controls.Add(Me.btnExport)
        Me.gpbExport.Controls.Add(Me.txtEndRecNo)
        Me.gpbExport.Controls.Add(Me.txtstrtRecNo)
        Me.gpbExport.Controls.Add(Me.txtMARCfile)
        Me.gpbExport.Controls.Add(Me.btnExit)
        Me.gpbExport.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.gpbExport.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gpbExport.ForeColor = System.Drawing.SystemColors.WindowText
        Me.gpbExport.Location = New System.Drawing.Point(5, 12)
        Me.gpbExport.Name = "gpbExport"
        Me.gpbExport.Size = New System.Drawing.Size(619, 144)
        Me.gpbExport.TabIndex = 0
        Me.gpbExport.TabStop = False
        Me.gpbExport.Text = "Range  of  Records"
        '
        'lblEndRecNo
        '
        Me.lblEndRecNo.BackColor = System.Drawing.Color.Transparent
        Me.lblEndRecNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEndRecNo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblEndRecNo.Location = New System.Drawing.Point(34, 78)
        Me.lblEndRecNo.Name = "lblEndRecNo"
        Me.lblEndRecNo.Size = New System.Drawing.Size(138, 19)
        Me.lblEndRecNo.TabIndex = 39
        Me.lblEndRecNo.Text = "Ending  Record  No"
        Me.lblEndRecNo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblStrtRecNo
        '
        Me.lblStrtRecNo.BackColor = System.Drawing.Color.Transparent
        Me.lblStrtRecNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStrtRecNo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblStrtRecNo.Location = New System.Drawing.Point(34, 53)
        Me.lblStrtRecNo.Name = "lblStrtRecNo"
        Me.lblStrtRecNo.Size = New System.Drawing.Size(138, 19)
        Me.lblStrtRecNo.TabIndex = 38
        Me.lblStrtRecNo.Text = "Starting  Record  No"
        Me.lblStrtRecNo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblMarcfile
        '
        Me.lblMarcfile.BackColor = System.Drawing.Color.Transparent
        Me.lblMarcfile.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMarcfile.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblMarcfile.Location = New System.Drawing.Point(13, 28)
        Me.lblMarcfile.Name = "lblMarcfile"
        Me.lblMarcfile.Size = New System.Drawing.Size(159, 18)
        Me.lblMarcfile.TabIndex = 36
        Me.lblMarcfile.Text = "Location of  MARC  File"
        Me.lblMarcfile.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnBrowse
        '
        Me.btnBrowse.BackColor = System.Drawing.Color.FromArgb(CType(CType(185, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnBrowse.FlatAppearance.BorderSize = 0
        Me.btnBrowse.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBrowse.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnBrowse.Location = New System.Drawing.Point(455, 23)
        Me.btnBrowse.Name = "btnBrowse"
        Me.btnBrowse.Size = New System.Drawing.Size(80, 30)
        Me.btnBrowse.TabIndex = 1
        Me.btnBrowse.Text = "Browse"
        Me.btnBrowse.UseVisualStyleBackColor = True
        '
        'btnExport
        '
        Me.btnExport.BackColor = System.Drawing.Color.FromArgb(CType(CType(185, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnExport.FlatAppearance.BorderSize = 0
        Me.btnExport.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnExport.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnExport.Location = New System.Drawing.Point(174, 105)
        Me.btnExport.Name = "btnExport"
        Me.btnExport.Size = New System.Drawing.Size(80, 30)
        Me.btnExport.TabIndex = 4
        Me.btnExport.Text = "Export"
        Me.btnExport.UseVisualStyleBackColor = True
        '
        'txtEndRecNo
        '
        Me.txtEndRecNo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtEndRecNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEndRecNo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtEndRecNo.Location = New System.Drawing.Point(176, 78)
        Me.txtEndRecNo.Name = "txtEndRecNo"
        Me.txtEndRecNo.Size = New System.Drawing.Size(96, 21)
        Me.txtEndRecNo.TabIndex = 3
        '
        'txtstrtRecNo
        '
        Me.txtstrtRecNo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtstrtRecNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtstrtRecNo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtstrtRecNo.Location = New System.Drawing.Point(176, 52)
        Me.txtstrtRecNo.Name = "txtstrtRecNo"
        Me.txtstrtRecNo.Size = New System.Drawing.Size(96, 21)
        Me.txtstrtRecNo.TabIndex = 2
        '
        'txtMARCfile
        '
        Me.txtMARCfile.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtMARCfile.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMARCfile.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtMARCfile.Location = New System.Drawing.Point(176, 26)
        Me.txtMARCfile.Name = "txtMARCfile"
        Me.txtMARCfile.Size = New System.Drawing.Size(272, 21)
        Me.txtMARCfile.TabIndex = 0
        Me.txtMARCfile.TabStop = False
        '
        'btnExit
        '
        Me.btnExit.BackColor = System.Drawing.Color.FromArgb(CType(CType(185, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnExit.FlatAppearance.BorderSize = 0
        Me.btnExit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnExit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnExit.Location = New System.Drawing.Point(254, 105)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(80, 30)
        Me.btnExit.TabIndex = 5
        Me.btnExit.Text = "Close"
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'sbsearch
        '
        Me.sbsearch.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbsearch.Location = New System.Drawing.Point(0, 163)
        Me.sbsearch.Name = "sbsearch"
        Me.sbsearch.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.pnldatabase, Me.PMAX, Me.pnlcount})
        Me.sbsearch.ShowPanels = True
        Me.sbsearch.Size = New System.Drawing.Size(636, 24)
        Me.sbsearch.TabIndex = 22
        '
        'pnldatabase
        '
        Me.pnldatabase.Name = "pnldatabase"
        Me.pnldatabase.Text = "Total Records"
        Me.pnldatabase.Width = 90
        '
        'PMAX
        '
        Me.PMAX.Name = "PMAX"
        Me.PMAX.Width = 75
        '
        'pnlcount
        '
        Me.pnlcount.Name = "pnlcount"
        Me.pnlcount.Text = "Exported:"
        Me.pnlcount.Width = 250
        '
        'frmExport
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(185, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(636, 187)
        Me.Controls.Add(Me.sbsearch)
        Me.Controls.Add(Me.gpbExport)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frmExport"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MARC Data(Export)"
        Me.gpbExport.ResumeLayout(False)
        Me.gpbExport.PerformLayout()
        CType(Me.pnldatabase, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PMAX, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlcount, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
