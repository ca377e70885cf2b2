Option Strict Off
Option Explicit On
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmReg
    Inherits System.Windows.Forms.Form
#Region "Vom Windows Form-Designer generierter Code "
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer
    Private mmReg As System.Windows.Forms.MainMenu
    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.mmReg = New System.Windows.Forms.MainMenu()
        Me.lblReg1 = New System.Windows.Forms.Label()
        Me.llbReg = New System.Windows.Forms.LinkLabel()
        Me.lblReg2 = New System.Windows.Forms.Label()
        Me.btnRegTest = New System.Windows.Forms.Button()
        Me.btnRegCode = New System.Windows.Forms.Button()
        Me.ipReg = New Microsoft.WindowsCE.Forms.InputPanel()
        Me.txtRegCode = New System.Windows.Forms.TextBox()
        Me.btnCheckCode = New System.Windows.Forms.Button()
        Me.btnCancelCodeEntry = New System.Windows.Forms.Button()
        Me.lblVersion = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lblReg1
        '
        Me.lblReg1.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.lblReg1.Location = New System.Drawing.Point(12, 16)
        Me.lblReg1.Name = "lblReg1"
        Me.lblReg1.Size = New System.Drawing.Size(216, 50)
        Me.lblReg1.Text = "Sie können das Programm noch 14 Tage lang testen." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Bitte besuchen Sie"
        Me.lblReg1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'llbReg
        '
        Me.llbReg.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.llbReg.AutoSize = True
        Me.llbReg.Location = New System.Drawing.Point(53, 66)
        Me.llbReg.Name = "llbReg"
        Me.llbReg.Size = New System.Drawing.Size(134, 20)
        Me.llbReg.TabIndex = 5
        Me.llbReg.Text = "pocketland.de"
        Me.llbReg.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblReg2
        '
        Me.lblReg2.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.lblReg2.Location = New System.Drawing.Point(14, 88)
        Me.lblReg2.Name = "lblReg2"
        Me.lblReg2.Size = New System.Drawing.Size(212, 25)
        Me.lblReg2.Text = "um das Programm zu erwerben."
        Me.lblReg2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'btnRegTest
        '
        Me.btnRegTest.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btnRegTest.Location = New System.Drawing.Point(17, 143)
        Me.btnRegTest.Name = "btnRegTest"
        Me.btnRegTest.Size = New System.Drawing.Size(100, 23)
        Me.btnRegTest.TabIndex = 3
        Me.btnRegTest.Text = "Testen"
        '
        'btnRegCode
        '
        Me.btnRegCode.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btnRegCode.Location = New System.Drawing.Point(123, 143)
        Me.btnRegCode.Name = "btnRegCode"
        Me.btnRegCode.Size = New System.Drawing.Size(100, 23)
        Me.btnRegCode.TabIndex = 4
        Me.btnRegCode.Text = "Code eingeben"
        '
        'txtRegCode
        '
        Me.txtRegCode.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.txtRegCode.Location = New System.Drawing.Point(17, 116)
        Me.txtRegCode.MaxLength = 19
        Me.txtRegCode.Name = "txtRegCode"
        Me.txtRegCode.Size = New System.Drawing.Size(206, 21)
        Me.txtRegCode.TabIndex = 1
        Me.txtRegCode.Visible = False
        '
        'btnCheckCode
        '
        Me.btnCheckCode.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btnCheckCode.Location = New System.Drawing.Point(17, 143)
        Me.btnCheckCode.Name = "btnCheckCode"
        Me.btnCheckCode.Size = New System.Drawing.Size(100, 23)
        Me.btnCheckCode.TabIndex = 6
        Me.btnCheckCode.Text = "OK"
        Me.btnCheckCode.Visible = False
        '
        'btnCancelCodeEntry
        '
        Me.btnCancelCodeEntry.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btnCancelCodeEntry.Location = New System.Drawing.Point(123, 143)
        Me.btnCancelCodeEntry.Name = "btnCancelCodeEntry"
        Me.btnCancelCodeEntry.Size = New System.Drawing.Size(100, 23)
        Me.btnCancelCodeEntry.TabIndex = 9
        Me.btnCancelCodeEntry.Text = "Abbrechen"
        Me.btnCancelCodeEntry.Visible = False
        '
        'lblVersion
        '
        Me.lblVersion.Location = New System.Drawing.Point(17, 116)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(206, 20)
        Me.lblVersion.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'frmReg
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(240, 268)
        Me.Controls.Add(Me.btnCancelCodeEntry)
        Me.Controls.Add(Me.btnCheckCode)
        Me.Controls.Add(Me.btnRegCode)
        Me.Controls.Add(Me.btnRegTest)
        Me.Controls.Add(Me.lblReg2)
        Me.Controls.Add(Me.llbReg)
        Me.Controls.Add(Me.lblReg1)
        Me.Controls.Add(Me.txtRegCode)
        Me.Controls.Add(Me.lblVersion)
        Me.Menu = Me.mmReg
        Me.MinimizeBox = False
        Me.Name = "frmReg"
        Me.Text = "Talletro"
        Me.ResumeLayout(False)

    End Sub
#End Region
    Friend WithEvents lblReg1 As System.Windows.Forms.Label
    Friend WithEvents llbReg As System.Windows.Forms.LinkLabel
    Friend WithEvents lblReg2 As System.Windows.Forms.Label
    Friend WithEvents btnRegTest As System.Windows.Forms.Button
    Friend WithEvents btnRegCode As System.Windows.Forms.Button
    Friend WithEvents ipReg As Microsoft.WindowsCE.Forms.InputPanel
    Friend WithEvents txtRegCode As System.Windows.Forms.TextBox
    Friend WithEvents btnCheckCode As System.Windows.Forms.Button
    Friend WithEvents btnCancelCodeEntry As System.Windows.Forms.Button
    Friend WithEvents lblVersion As System.Windows.Forms.Label
End Class
