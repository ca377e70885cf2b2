<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EditAdd
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.mmEdit = New System.Windows.Forms.MainMenu()
        Me.miEditOk = New System.Windows.Forms.MenuItem()
        Me.miEditCancel = New System.Windows.Forms.MenuItem()
        Me.txtEditWord = New System.Windows.Forms.TextBox()
        Me.cmbEditAddDirection = New System.Windows.Forms.ComboBox()
        Me.lblEditWord = New System.Windows.Forms.Label()
        Me.lblEditAddDirection = New System.Windows.Forms.Label()
        Me.lblEditSpacer = New System.Windows.Forms.Label()
        Me.pnlEditMeanings = New System.Windows.Forms.Panel()
        Me.lblEditMean = New System.Windows.Forms.Label()
        Me.pnlEditMeanings.SuspendLayout()
        Me.SuspendLayout()
        '
        'mmEdit
        '
        Me.mmEdit.MenuItems.Add(Me.miEditOk)
        Me.mmEdit.MenuItems.Add(Me.miEditCancel)
        '
        'miEditOk
        '
        Me.miEditOk.Text = "Ok"
        '
        'miEditCancel
        '
        Me.miEditCancel.Text = "Abbrechen"
        '
        'txtEditWord
        '
        Me.txtEditWord.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtEditWord.Location = New System.Drawing.Point(2, 69)
        Me.txtEditWord.Name = "txtEditWord"
        Me.txtEditWord.Size = New System.Drawing.Size(132, 21)
        Me.txtEditWord.TabIndex = 0
        '
        'cmbEditAddDirection
        '
        Me.cmbEditAddDirection.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbEditAddDirection.ForeColor = System.Drawing.Color.Blue
        Me.cmbEditAddDirection.Items.Add("Englisch - Deutsch")
        Me.cmbEditAddDirection.Items.Add("Deutsch - Englisch")
        Me.cmbEditAddDirection.Location = New System.Drawing.Point(2, 21)
        Me.cmbEditAddDirection.Name = "cmbEditAddDirection"
        Me.cmbEditAddDirection.Size = New System.Drawing.Size(132, 22)
        Me.cmbEditAddDirection.TabIndex = 21
        '
        'lblEditWord
        '
        Me.lblEditWord.ForeColor = System.Drawing.Color.Blue
        Me.lblEditWord.Location = New System.Drawing.Point(2, 48)
        Me.lblEditWord.Name = "lblEditWord"
        Me.lblEditWord.Size = New System.Drawing.Size(220, 20)
        Me.lblEditWord.Text = "Englisch"
        '
        'lblEditAddDirection
        '
        Me.lblEditAddDirection.ForeColor = System.Drawing.Color.Blue
        Me.lblEditAddDirection.Location = New System.Drawing.Point(2, 0)
        Me.lblEditAddDirection.Name = "lblEditAddDirection"
        Me.lblEditAddDirection.Size = New System.Drawing.Size(220, 20)
        Me.lblEditAddDirection.Text = "Art des Eintrags"
        '
        'lblEditSpacer
        '
        Me.lblEditSpacer.Location = New System.Drawing.Point(26, 1222)
        Me.lblEditSpacer.Name = "lblEditSpacer"
        Me.lblEditSpacer.Size = New System.Drawing.Size(158, 92)
        '
        'pnlEditMeanings
        '
        Me.pnlEditMeanings.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlEditMeanings.Controls.Add(Me.lblEditMean)
        Me.pnlEditMeanings.Location = New System.Drawing.Point(2, 96)
        Me.pnlEditMeanings.Name = "pnlEditMeanings"
        Me.pnlEditMeanings.Size = New System.Drawing.Size(132, 125)
        '
        'lblEditMean
        '
        Me.lblEditMean.ForeColor = System.Drawing.Color.Blue
        Me.lblEditMean.Location = New System.Drawing.Point(0, 0)
        Me.lblEditMean.Name = "lblEditMean"
        Me.lblEditMean.Size = New System.Drawing.Size(215, 20)
        Me.lblEditMean.Text = "Deutsch"
        '
        'EditAdd
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(240, 268)
        Me.Controls.Add(Me.pnlEditMeanings)
        Me.Controls.Add(Me.lblEditSpacer)
        Me.Controls.Add(Me.lblEditAddDirection)
        Me.Controls.Add(Me.lblEditWord)
        Me.Controls.Add(Me.cmbEditAddDirection)
        Me.Controls.Add(Me.txtEditWord)
        Me.Menu = Me.mmEdit
        Me.MinimizeBox = False
        Me.Name = "EditAdd"
        Me.Text = "Talletro"
        Me.pnlEditMeanings.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Private mmEdit As System.Windows.Forms.MainMenu
    Friend WithEvents txtEditWord As System.Windows.Forms.TextBox
    Friend WithEvents cmbEditAddDirection As System.Windows.Forms.ComboBox
    Friend WithEvents lblEditWord As System.Windows.Forms.Label
    Friend WithEvents lblEditAddDirection As System.Windows.Forms.Label
    Friend WithEvents miEditOk As System.Windows.Forms.MenuItem
    Friend WithEvents miEditCancel As System.Windows.Forms.MenuItem
    Friend WithEvents lblEditSpacer As System.Windows.Forms.Label
    Friend WithEvents pnlEditMeanings As System.Windows.Forms.Panel
    Friend WithEvents lblEditMean As System.Windows.Forms.Label
End Class
