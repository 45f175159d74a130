Partial Class STToolsMain
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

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
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents BtnCancel As System.Windows.Forms.Button
    Friend WithEvents BtnDelete As System.Windows.Forms.Button
    Friend WithEvents LblSelectSaveFile As System.Windows.Forms.Label
    Friend WithEvents LstSauvegarde As System.Windows.Forms.CheckedListBox
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(STToolsMain))
        Me.BtnCancel = New System.Windows.Forms.Button
        Me.BtnDelete = New System.Windows.Forms.Button
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.LblSelectSaveFile = New System.Windows.Forms.Label
        Me.LstSauvegarde = New System.Windows.Forms.CheckedListBox
        Me.SuspendLayout()
        '
        'BtnCancel
        '
        Me.BtnCancel.BackColor = System.Drawing.Color.White
        Me.BtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtnCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnCancel.Image = CType(resources.GetObject("BtnCancel.Image"), System.Drawing.Image)
        Me.BtnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnCancel.Location = New System.Drawing.Point(184, 184)
        Me.BtnCancel.Name = "BtnCancel"
        Me.BtnCancel.Size = New System.Drawing.Size(128, 40)
        Me.BtnCancel.TabIndex = 0
        Me.BtnCancel.Text = "Quit"
        '
        'BtnDelete
        '
        Me.BtnDelete.BackColor = System.Drawing.Color.White
        Me.BtnDelete.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnDelete.Image = CType(resources.GetObject("BtnDelete.Image"), System.Drawing.Image)
        Me.BtnDelete.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnDelete.Location = New System.Drawing.Point(8, 184)
        Me.BtnDelete.Name = "BtnDelete"
        Me.BtnDelete.Size = New System.Drawing.Size(128, 40)
        Me.BtnDelete.TabIndex = 1
        Me.BtnDelete.Text = "Delete"
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(8, 8)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(300, 56)
        Me.PictureBox1.TabIndex = 2
        Me.PictureBox1.TabStop = False
        '
        'LblSelectSaveFile
        '
        Me.LblSelectSaveFile.ForeColor = System.Drawing.Color.White
        Me.LblSelectSaveFile.Location = New System.Drawing.Point(8, 72)
        Me.LblSelectSaveFile.Name = "LblSelectSaveFile"
        Me.LblSelectSaveFile.Size = New System.Drawing.Size(304, 16)
        Me.LblSelectSaveFile.TabIndex = 4
        Me.LblSelectSaveFile.Text = "What save file do you want to delete ?"
        '
        'LstSauvegarde
        '
        Me.LstSauvegarde.BackColor = System.Drawing.Color.White
        Me.LstSauvegarde.CheckOnClick = True
        Me.LstSauvegarde.Location = New System.Drawing.Point(8, 96)
        Me.LstSauvegarde.Name = "LstSauvegarde"
        Me.LstSauvegarde.Size = New System.Drawing.Size(304, 79)
        Me.LstSauvegarde.TabIndex = 5
        '
        'STToolsMain
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.Black
        Me.CancelButton = Me.BtnCancel
        Me.ClientSize = New System.Drawing.Size(320, 232)
        Me.Controls.Add(Me.LstSauvegarde)
        Me.Controls.Add(Me.LblSelectSaveFile)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.BtnDelete)
        Me.Controls.Add(Me.BtnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "STToolsMain"
        Me.Text = "ST Tools"
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
