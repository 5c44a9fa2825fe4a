Namespace Ralsanex
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class browser
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(browser))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.Button1 = New System.Windows.Forms.Button
        Me.grid = New System.Windows.Forms.DataGridView
        Me.sno = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.cid = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.concerttype = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.concertcat = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.mainartist = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.url = New System.Windows.Forms.DataGridViewLinkColumn
        Me.fullpath = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Button2 = New System.Windows.Forms.Button
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Button3 = New System.Windows.Forms.Button
        Me.Button4 = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.status = New System.Windows.Forms.ToolStripStatusLabel
        Me.Button16 = New System.Windows.Forms.Button
        Me.bg = New System.ComponentModel.BackgroundWorker
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.tt = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.grid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.BackgroundImage = CType(resources.GetObject("Button1.BackgroundImage"), System.Drawing.Image)
        Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.ForeColor = System.Drawing.Color.White
        Me.Button1.Location = New System.Drawing.Point(285, 498)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(210, 31)
        Me.Button1.TabIndex = 2
        Me.Button1.Text = "&Edit the selected concert"
        Me.tt.SetToolTip(Me.Button1, "You can modify the concert details" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "and add/remove/re-tag the tracks " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "uploaded under the selected concert.")
        Me.Button1.UseVisualStyleBackColor = True
        '
        'grid
        '
        Me.grid.AllowUserToAddRows = False
        Me.grid.AllowUserToDeleteRows = False
        Me.grid.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        Me.grid.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.grid.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grid.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.grid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.sno, Me.cid, Me.concerttype, Me.concertcat, Me.mainartist, Me.url, Me.fullpath})
        Me.grid.Location = New System.Drawing.Point(15, 32)
        Me.grid.MultiSelect = False
        Me.grid.Name = "grid"
        Me.grid.ReadOnly = True
        Me.grid.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        Me.grid.RowHeadersVisible = False
        Me.grid.RowHeadersWidth = 20
        Me.grid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grid.Size = New System.Drawing.Size(967, 461)
        Me.grid.TabIndex = 5
        '
        'sno
        '
        Me.sno.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.sno.HeaderText = "#"
        Me.sno.Name = "sno"
        Me.sno.ReadOnly = True
        Me.sno.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.sno.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.sno.Width = 30
        '
        'cid
        '
        Me.cid.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.cid.HeaderText = "Concert ID"
        Me.cid.Name = "cid"
        Me.cid.ReadOnly = True
        Me.cid.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.cid.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.cid.Width = 80
        '
        'concerttype
        '
        Me.concerttype.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.concerttype.HeaderText = "Concert Type"
        Me.concerttype.Name = "concerttype"
        Me.concerttype.ReadOnly = True
        Me.concerttype.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.concerttype.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.concerttype.Width = 120
        '
        'concertcat
        '
        Me.concertcat.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.concertcat.HeaderText = "Concert Category"
        Me.concertcat.Name = "concertcat"
        Me.concertcat.ReadOnly = True
        Me.concertcat.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.concertcat.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.concertcat.Width = 130
        '
        'mainartist
        '
        Me.mainartist.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.mainartist.HeaderText = "Main Artist"
        Me.mainartist.Name = "mainartist"
        Me.mainartist.ReadOnly = True
        Me.mainartist.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.mainartist.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.mainartist.Width = 250
        '
        'url
        '
        Me.url.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.url.HeaderText = "Upload Folder (Click to open the webpage)"
        Me.url.Name = "url"
        Me.url.ReadOnly = True
        Me.url.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.url.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'fullpath
        '
        Me.fullpath.HeaderText = "fullpath"
        Me.fullpath.Name = "fullpath"
        Me.fullpath.ReadOnly = True
        Me.fullpath.Visible = False
        Me.fullpath.Width = 75
        '
        'Button2
        '
        Me.Button2.BackgroundImage = CType(resources.GetObject("Button2.BackgroundImage"), System.Drawing.Image)
        Me.Button2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.ForeColor = System.Drawing.Color.White
        Me.Button2.Location = New System.Drawing.Point(717, 498)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(210, 31)
        Me.Button2.TabIndex = 6
        Me.Button2.Text = "&Upload New Concert"
        Me.tt.SetToolTip(Me.Button2, "Upload a new concert to the server" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "by specifying the required concert" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "details. You can add the tracks to " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "this concert after creating the concert" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "or later by edi" & _
                "ting the same concert.")
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.BackgroundImage = CType(resources.GetObject("Button3.BackgroundImage"), System.Drawing.Image)
        Me.Button3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button3.ForeColor = System.Drawing.Color.White
        Me.Button3.Location = New System.Drawing.Point(69, 498)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(210, 31)
        Me.Button3.TabIndex = 2
        Me.Button3.Text = "&Refresh Concert Listing"
        Me.tt.SetToolTip(Me.Button3, "Updates the list of concerts you have uploaded." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "NOTE: Please refresh the concert listing to" & _
                " show " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "the latest list of concerts, after you upload/edit a concert.")
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.BackgroundImage = CType(resources.GetObject("Button4.BackgroundImage"), System.Drawing.Image)
        Me.Button4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button4.ForeColor = System.Drawing.Color.White
        Me.Button4.Location = New System.Drawing.Point(501, 498)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(210, 31)
        Me.Button4.TabIndex = 2
        Me.Button4.Text = "&Delete the selected concert"
        Me.tt.SetToolTip(Me.Button4, "Completely remove a concert by deleting its details " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "from the database and its files from t" & _
                "he server.")
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(82, Byte), Integer), CType(CType(152, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(12, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(373, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Album list (sorted by descending order of Concert ID)"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.BackColor = System.Drawing.Color.White
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.status})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 534)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(994, 22)
        Me.StatusStrip1.SizingGrip = False
        Me.StatusStrip1.TabIndex = 120
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'status
        '
        Me.status.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.status.Name = "status"
        Me.status.Size = New System.Drawing.Size(182, 17)
        Me.status.Text = "Ralsanex Uploader"
        '
        'Button16
        '
        Me.Button16.BackgroundImage = Global.My.Resources.Resources.buttonbg14
        Me.Button16.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button16.ForeColor = System.Drawing.Color.White
        Me.Button16.Location = New System.Drawing.Point(907, 4)
        Me.Button16.Name = "Button16"
        Me.Button16.Size = New System.Drawing.Size(75, 25)
        Me.Button16.TabIndex = 121
        Me.Button16.Text = "&Logout"
        Me.tt.SetToolTip(Me.Button16, "Logout of the Application. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "You will be taken to the login" & _
                " screen " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "from which you can login once again. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "To exit the application, please" & _
                " click on " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "the close button of the window.")
        Me.Button16.UseVisualStyleBackColor = True
        '
        'bg
        '
        Me.bg.WorkerReportsProgress = True
        Me.bg.WorkerSupportsCancellation = True
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(828, 537)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(158, 15)
        Me.ProgressBar1.TabIndex = 122
        '
        'tt
        '
        Me.tt.AutoPopDelay = 10000
        Me.tt.InitialDelay = 500
        Me.tt.IsBalloon = True
        Me.tt.ReshowDelay = 100
        Me.tt.StripAmpersands = True
        Me.tt.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.tt.UseAnimation = False
        Me.tt.UseFading = False
        '
        'browser
        '
        Me.AcceptButton = Me.Button2
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(994, 556)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.Button16)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.grid)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Label1)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.Name = "browser"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Concert Browser - Ralsanex"
        CType(Me.grid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents grid As System.Windows.Forms.DataGridView
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents status As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents Button16 As System.Windows.Forms.Button
    Friend WithEvents bg As System.ComponentModel.BackgroundWorker
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents sno As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cid As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents concerttype As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents concertcat As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents mainartist As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents url As System.Windows.Forms.DataGridViewLinkColumn
    Friend WithEvents fullpath As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents tt As System.Windows.Forms.ToolTip
End Class
End Namespace
