<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class verbs
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer
    Private mainMenu1 As System.Windows.Forms.MainMenu

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.mainMenu1 = New System.Windows.Forms.MainMenu()
        Me.lvwVerbs = New System.Windows.Forms.ListView()
        Me.clhInfinitiv = New System.Windows.Forms.ColumnHeader()
        Me.clhpast_tense = New System.Windows.Forms.ColumnHeader()
        Me.clhpast_participle = New System.Windows.Forms.ColumnHeader()
        Me.clhBedeutung = New System.Windows.Forms.ColumnHeader()
        Me.SuspendLayout()
        ' 
        ' lvwVerbs
        ' 
        Me.lvwVerbs.Columns.Add(Me.clhInfinitiv)
        Me.lvwVerbs.Columns.Add(Me.clhpast_tense)
        Me.lvwVerbs.Columns.Add(Me.clhpast_participle)
        Me.lvwVerbs.Columns.Add(Me.clhBedeutung)
        Me.lvwVerbs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvwVerbs.Location = New System.Drawing.Point(0, 0)
        Me.lvwVerbs.Name = "lvwVerbs"
        Me.lvwVerbs.Size = New System.Drawing.Size(240, 268)
        Me.lvwVerbs.TabIndex = 0
        Me.lvwVerbs.View = System.Windows.Forms.View.Details
        ' 
        ' clhInfinitiv
        ' 
        Me.clhInfinitiv.Text = "Infinitive"
        Me.clhInfinitiv.Width = 48
        ' 
        ' clhpast_tense
        ' 
        Me.clhpast_tense.Text = "past tense"
        Me.clhpast_tense.Width = 65
        ' 
        ' clhpast_participle
        ' 
        Me.clhpast_participle.Text = "past participle"
        Me.clhpast_participle.Width = 83
        ' 
        ' clhBedeutung
        ' 
        Me.clhBedeutung.Text = "Bedeutung"
        Me.clhBedeutung.Width = 200
        ' 
        ' verbs
        ' 
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0F, 96.0F)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(240, 268)
        Me.Controls.Add(Me.lvwVerbs)
        Me.Menu = Me.mainMenu1
        Me.Name = "verbs"
        Me.Text = "Talletro"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents lvwVerbs As System.Windows.Forms.ListView
    Friend WithEvents clhInfinitiv As System.Windows.Forms.ColumnHeader
    Friend WithEvents clhpast_tense As System.Windows.Forms.ColumnHeader
    Friend WithEvents clhpast_participle As System.Windows.Forms.ColumnHeader
    Friend WithEvents clhBedeutung As System.Windows.Forms.ColumnHeader
End Class
