Option Explicit On

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Talletro
    Inherits System.Windows.Forms.Form

#Region "Designercode"
    'Designercode

    'Form überschreibt den Dispose, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    'Benötigte Methode zur Objektunterstützung. Der Modifizierung folgender Variablen gilt nicht 
    'der Code-Editor
    '-------------------------------------------------------------------------------------------
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Talletro))
        Me.lbMean = New System.Windows.Forms.ListBox()
        Me.ctmSearchWord = New System.Windows.Forms.ContextMenu()
        Me.cmiSearchWord = New System.Windows.Forms.MenuItem()
        Me.trvMean = New System.Windows.Forms.TreeView()
        Me.lbWords = New System.Windows.Forms.ListBox()
        Me.tmrSearch = New System.Windows.Forms.Timer()
        Me.inpTastatur = New Microsoft.WindowsCE.Forms.InputPanel()
        Me.tlbMainMenu = New System.Windows.Forms.ToolBar()
        Me.tlbbFile = New System.Windows.Forms.ToolBarButton()
        Me.tlbbEdit = New System.Windows.Forms.ToolBarButton()
        Me.tlbbHelp = New System.Windows.Forms.ToolBarButton()
        Me.tlbbSpacer1 = New System.Windows.Forms.ToolBarButton()
        Me.tlbbLanguage = New System.Windows.Forms.ToolBarButton()
        Me.tlbbSpacer2 = New System.Windows.Forms.ToolBarButton()
        Me.tlbbBack = New System.Windows.Forms.ToolBarButton()
        Me.tlbbForward = New System.Windows.Forms.ToolBarButton()
        Me.tlbbSpacer3 = New System.Windows.Forms.ToolBarButton()
        Me.tlbbSpacer4 = New System.Windows.Forms.ToolBarButton()
        Me.tlbbSpacer5 = New System.Windows.Forms.ToolBarButton()
        Me.imglMainMenu = New System.Windows.Forms.ImageList()
        Me.mmMenu = New System.Windows.Forms.MainMenu()
        Me.mmiFile = New System.Windows.Forms.MenuItem()
        Me.mmiVerbs = New System.Windows.Forms.MenuItem()
        Me.mmiSep1 = New System.Windows.Forms.MenuItem()
        Me.mmiDictionary = New System.Windows.Forms.MenuItem()
        Me.mmiDicEnGe = New System.Windows.Forms.MenuItem()
        Me.mmiDicGeEn = New System.Windows.Forms.MenuItem()
        Me.mmiOptions = New System.Windows.Forms.MenuItem()
        Me.mmiShowReg = New System.Windows.Forms.MenuItem()
        Me.mmiEdit = New System.Windows.Forms.MenuItem()
        Me.mmiAddEntry = New System.Windows.Forms.MenuItem()
        Me.mmiSep2 = New System.Windows.Forms.MenuItem()
        Me.mmiDeleteEntry = New System.Windows.Forms.MenuItem()
        Me.mmiEditEntry = New System.Windows.Forms.MenuItem()
        Me.mmiQuestionmark = New System.Windows.Forms.MenuItem()
        Me.mmiInfo = New System.Windows.Forms.MenuItem()
        Me.mmiClose = New System.Windows.Forms.MenuItem()
        Me.ctmFile = New System.Windows.Forms.ContextMenu()
        Me.cmiVerbs = New System.Windows.Forms.MenuItem()
        Me.cmiSep1 = New System.Windows.Forms.MenuItem()
        Me.cmiDictionary = New System.Windows.Forms.MenuItem()
        Me.cmiDicEnGe = New System.Windows.Forms.MenuItem()
        Me.cmiDicGeEn = New System.Windows.Forms.MenuItem()
        Me.cmiOptions = New System.Windows.Forms.MenuItem()
        Me.cmiShowReg = New System.Windows.Forms.MenuItem()
        Me.cmiClose = New System.Windows.Forms.MenuItem()
        Me.ctmEdit = New System.Windows.Forms.ContextMenu()
        Me.cmiAddEntry = New System.Windows.Forms.MenuItem()
        Me.cmiSep2 = New System.Windows.Forms.MenuItem()
        Me.cmiDeleteEntry = New System.Windows.Forms.MenuItem()
        Me.cmiEditEntry = New System.Windows.Forms.MenuItem()
        Me.txtMean = New System.Windows.Forms.TextBox()
        Me.ctmQuestionmark = New System.Windows.Forms.ContextMenu()
        Me.cmiInfo = New System.Windows.Forms.MenuItem()
        Me.txtSearch = New System.Windows.Forms.TextBox()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.ofdShowDB = New System.Windows.Forms.OpenFileDialog()
        Me.tmrRestartSearchDB = New System.Windows.Forms.Timer()
        Me.tmrReg = New System.Windows.Forms.Timer()
        Me.mmEmpty = New System.Windows.Forms.MainMenu()
        Me.lblPOSlbMean = New System.Windows.Forms.Label()
        Me.lbOldWords = New System.Windows.Forms.ListBox()
        Me.tmrRemWords = New System.Windows.Forms.Timer()
        Me.tmrSelectTextSearch = New System.Windows.Forms.Timer()
        Me.ntfBackground = New OpenNETCF.Windows.Forms.NotifyIcon()
        Me.tmrSearchInverted = New System.Windows.Forms.Timer()
        Me.SuspendLayout()
        '
        'lbMean
        '
        resources.ApplyResources(Me.lbMean, "lbMean")
        Me.lbMean.BackColor = System.Drawing.Color.White
        Me.lbMean.ContextMenu = Me.ctmSearchWord
        Me.lbMean.Items.Add(resources.GetString("lbMean.Items"))
        Me.lbMean.Name = "lbMean"
        '
        'ctmSearchWord
        '
        Me.ctmSearchWord.MenuItems.Add(Me.cmiSearchWord)
        '
        'cmiSearchWord
        '
        resources.ApplyResources(Me.cmiSearchWord, "cmiSearchWord")
        '
        'trvMean
        '
        resources.ApplyResources(Me.trvMean, "trvMean")
        Me.trvMean.ContextMenu = Me.ctmSearchWord
        Me.trvMean.Name = "trvMean"
        '
        'lbWords
        '
        resources.ApplyResources(Me.lbWords, "lbWords")
        Me.lbWords.BackColor = System.Drawing.Color.Khaki
        Me.lbWords.Name = "lbWords"
        '
        'tmrSearch
        '
        Me.tmrSearch.Interval = 1000
        '
        'tlbMainMenu
        '
        Me.tlbMainMenu.Buttons.Add(Me.tlbbFile)
        Me.tlbMainMenu.Buttons.Add(Me.tlbbEdit)
        Me.tlbMainMenu.Buttons.Add(Me.tlbbHelp)
        Me.tlbMainMenu.Buttons.Add(Me.tlbbSpacer1)
        Me.tlbMainMenu.Buttons.Add(Me.tlbbLanguage)
        Me.tlbMainMenu.Buttons.Add(Me.tlbbSpacer2)
        Me.tlbMainMenu.Buttons.Add(Me.tlbbBack)
        Me.tlbMainMenu.Buttons.Add(Me.tlbbForward)
        Me.tlbMainMenu.Buttons.Add(Me.tlbbSpacer3)
        Me.tlbMainMenu.Buttons.Add(Me.tlbbSpacer4)
        Me.tlbMainMenu.Buttons.Add(Me.tlbbSpacer5)
        Me.tlbMainMenu.ImageList = Me.imglMainMenu
        Me.tlbMainMenu.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.tlbMainMenu.Name = "tlbMainMenu"
        '
        'tlbbFile
        '
        resources.ApplyResources(Me.tlbbFile, "tlbbFile")
        Me.tlbbFile.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        '
        'tlbbEdit
        '
        resources.ApplyResources(Me.tlbbEdit, "tlbbEdit")
        Me.tlbbEdit.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        '
        'tlbbHelp
        '
        resources.ApplyResources(Me.tlbbHelp, "tlbbHelp")
        Me.tlbbHelp.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        '
        'tlbbSpacer1
        '
        resources.ApplyResources(Me.tlbbSpacer1, "tlbbSpacer1")
        '
        'tlbbLanguage
        '
        resources.ApplyResources(Me.tlbbLanguage, "tlbbLanguage")
        Me.tlbbLanguage.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        '
        'tlbbSpacer2
        '
        resources.ApplyResources(Me.tlbbSpacer2, "tlbbSpacer2")
        '
        'tlbbBack
        '
        resources.ApplyResources(Me.tlbbBack, "tlbbBack")
        Me.tlbbBack.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        '
        'tlbbForward
        '
        resources.ApplyResources(Me.tlbbForward, "tlbbForward")
        Me.tlbbForward.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        '
        'tlbbSpacer3
        '
        resources.ApplyResources(Me.tlbbSpacer3, "tlbbSpacer3")
        '
        'tlbbSpacer4
        '
        resources.ApplyResources(Me.tlbbSpacer4, "tlbbSpacer4")
        '
        'tlbbSpacer5
        '
        resources.ApplyResources(Me.tlbbSpacer5, "tlbbSpacer5")
        '
        'imglMainMenu
        '
        Me.imglMainMenu.Images.Clear()
        Me.imglMainMenu.Images.Add(CType(resources.GetObject("resource"), System.Drawing.Icon))
        Me.imglMainMenu.Images.Add(CType(resources.GetObject("resource1"), System.Drawing.Icon))
        Me.imglMainMenu.Images.Add(CType(resources.GetObject("resource2"), System.Drawing.Icon))
        Me.imglMainMenu.Images.Add(CType(resources.GetObject("resource3"), System.Drawing.Icon))
        Me.imglMainMenu.Images.Add(CType(resources.GetObject("resource4"), System.Drawing.Icon))
        Me.imglMainMenu.Images.Add(CType(resources.GetObject("resource5"), System.Drawing.Icon))
        Me.imglMainMenu.Images.Add(CType(resources.GetObject("resource6"), System.Drawing.Icon))
        '
        'mmMenu
        '
        Me.mmMenu.MenuItems.Add(Me.mmiFile)
        Me.mmMenu.MenuItems.Add(Me.mmiEdit)
        Me.mmMenu.MenuItems.Add(Me.mmiQuestionmark)
        '
        'mmiFile
        '
        Me.mmiFile.MenuItems.Add(Me.mmiVerbs)
        Me.mmiFile.MenuItems.Add(Me.mmiSep1)
        Me.mmiFile.MenuItems.Add(Me.mmiDictionary)
        Me.mmiFile.MenuItems.Add(Me.mmiOptions)
        Me.mmiFile.MenuItems.Add(Me.mmiShowReg)
        Me.mmiFile.MenuItems.Add(Me.mmiClose)
        resources.ApplyResources(Me.mmiFile, "mmiFile")
        '
        'mmiVerbs
        '
        resources.ApplyResources(Me.mmiVerbs, "mmiVerbs")
        '
        'mmiSep1
        '
        resources.ApplyResources(Me.mmiSep1, "mmiSep1")
        '
        'mmiDictionary
        '
        Me.mmiDictionary.MenuItems.Add(Me.mmiDicEnGe)
        Me.mmiDictionary.MenuItems.Add(Me.mmiDicGeEn)
        resources.ApplyResources(Me.mmiDictionary, "mmiDictionary")
        '
        'mmiDicEnGe
        '
        Me.mmiDicEnGe.Checked = True
        resources.ApplyResources(Me.mmiDicEnGe, "mmiDicEnGe")
        '
        'mmiDicGeEn
        '
        resources.ApplyResources(Me.mmiDicGeEn, "mmiDicGeEn")
        '
        'mmiOptions
        '
        resources.ApplyResources(Me.mmiOptions, "mmiOptions")
        '
        'mmiShowReg
        '
        resources.ApplyResources(Me.mmiShowReg, "mmiShowReg")
        '
        'mmiEdit
        '
        Me.mmiEdit.MenuItems.Add(Me.mmiAddEntry)
        Me.mmiEdit.MenuItems.Add(Me.mmiSep2)
        Me.mmiEdit.MenuItems.Add(Me.mmiDeleteEntry)
        Me.mmiEdit.MenuItems.Add(Me.mmiEditEntry)
        resources.ApplyResources(Me.mmiEdit, "mmiEdit")
        '
        'mmiAddEntry
        '
        resources.ApplyResources(Me.mmiAddEntry, "mmiAddEntry")
        '
        'mmiSep2
        '
        resources.ApplyResources(Me.mmiSep2, "mmiSep2")
        '
        'mmiDeleteEntry
        '
        resources.ApplyResources(Me.mmiDeleteEntry, "mmiDeleteEntry")
        '
        'mmiEditEntry
        '
        resources.ApplyResources(Me.mmiEditEntry, "mmiEditEntry")
        '
        'mmiQuestionmark
        '
        Me.mmiQuestionmark.MenuItems.Add(Me.mmiInfo)
        resources.ApplyResources(Me.mmiQuestionmark, "mmiQuestionmark")
        '
        'mmiInfo
        '
        resources.ApplyResources(Me.mmiInfo, "mmiInfo")
        '
        'mmiClose
        '
        resources.ApplyResources(Me.mmiClose, "mmiClose")
        '
        'ctmFile
        '
        Me.ctmFile.MenuItems.Add(Me.cmiVerbs)
        Me.ctmFile.MenuItems.Add(Me.cmiSep1)
        Me.ctmFile.MenuItems.Add(Me.cmiDictionary)
        Me.ctmFile.MenuItems.Add(Me.cmiOptions)
        Me.ctmFile.MenuItems.Add(Me.cmiShowReg)
        Me.ctmFile.MenuItems.Add(Me.cmiClose)
        '
        'cmiVerbs
        '
        resources.ApplyResources(Me.cmiVerbs, "cmiVerbs")
        '
        'cmiSep1
        '
        resources.ApplyResources(Me.cmiSep1, "cmiSep1")
        '
        'cmiDictionary
        '
        Me.cmiDictionary.MenuItems.Add(Me.cmiDicEnGe)
        Me.cmiDictionary.MenuItems.Add(Me.cmiDicGeEn)
        resources.ApplyResources(Me.cmiDictionary, "cmiDictionary")
        '
        'cmiDicEnGe
        '
        Me.cmiDicEnGe.Checked = True
        resources.ApplyResources(Me.cmiDicEnGe, "cmiDicEnGe")
        '
        'cmiDicGeEn
        '
        resources.ApplyResources(Me.cmiDicGeEn, "cmiDicGeEn")
        '
        'cmiOptions
        '
        resources.ApplyResources(Me.cmiOptions, "cmiOptions")
        '
        'cmiShowReg
        '
        resources.ApplyResources(Me.cmiShowReg, "cmiShowReg")
        '
        'cmiClose
        '
        resources.ApplyResources(Me.cmiClose, "cmiClose")
        '
        'ctmEdit
        '
        Me.ctmEdit.MenuItems.Add(Me.cmiAddEntry)
        Me.ctmEdit.MenuItems.Add(Me.cmiSep2)
        Me.ctmEdit.MenuItems.Add(Me.cmiDeleteEntry)
        Me.ctmEdit.MenuItems.Add(Me.cmiEditEntry)
        '
        'cmiAddEntry
        '
        resources.ApplyResources(Me.cmiAddEntry, "cmiAddEntry")
        '
        'cmiSep2
        '
        resources.ApplyResources(Me.cmiSep2, "cmiSep2")
        '
        'cmiDeleteEntry
        '
        resources.ApplyResources(Me.cmiDeleteEntry, "cmiDeleteEntry")
        '
        'cmiEditEntry
        '
        resources.ApplyResources(Me.cmiEditEntry, "cmiEditEntry")
        '
        'txtMean
        '
        resources.ApplyResources(Me.txtMean, "txtMean")
        Me.txtMean.BackColor = System.Drawing.Color.White
        Me.txtMean.Name = "txtMean"
        '
        'ctmQuestionmark
        '
        Me.ctmQuestionmark.MenuItems.Add(Me.cmiInfo)
        '
        'cmiInfo
        '
        resources.ApplyResources(Me.cmiInfo, "cmiInfo")
        '
        'txtSearch
        '
        resources.ApplyResources(Me.txtSearch, "txtSearch")
        Me.txtSearch.BackColor = System.Drawing.Color.White
        Me.txtSearch.Name = "txtSearch"
        '
        'btnSearch
        '
        resources.ApplyResources(Me.btnSearch, "btnSearch")
        Me.btnSearch.Name = "btnSearch"
        '
        'ofdShowDB
        '
        Me.ofdShowDB.FileName = "TalletroDB.sdf"
        resources.ApplyResources(Me.ofdShowDB, "ofdShowDB")
        '
        'tmrRestartSearchDB
        '
        Me.tmrRestartSearchDB.Interval = 1000
        '
        'tmrReg
        '
        Me.tmrReg.Interval = 1000
        '
        'lblPOSlbMean
        '
        resources.ApplyResources(Me.lblPOSlbMean, "lblPOSlbMean")
        Me.lblPOSlbMean.BackColor = System.Drawing.Color.White
        Me.lblPOSlbMean.ForeColor = System.Drawing.Color.Blue
        Me.lblPOSlbMean.Name = "lblPOSlbMean"
        '
        'lbOldWords
        '
        resources.ApplyResources(Me.lbOldWords, "lbOldWords")
        Me.lbOldWords.Name = "lbOldWords"
        '
        'tmrRemWords
        '
        Me.tmrRemWords.Enabled = True
        Me.tmrRemWords.Interval = 300000
        '
        'tmrSelectTextSearch
        '
        Me.tmrSelectTextSearch.Interval = 150
        '
        'ntfBackground
        '
        Me.ntfBackground.Icon = CType(resources.GetObject("ntfBackground.Icon"), System.Drawing.Icon)
        Me.ntfBackground.Text = "Talletro"
        Me.ntfBackground.Visible = False
        '
        'tmrSearchInverted
        '
        Me.tmrSearchInverted.Interval = 10
        '
        'Talletro
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        resources.ApplyResources(Me, "$this")
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.lblPOSlbMean)
        Me.Controls.Add(Me.lbMean)
        Me.Controls.Add(Me.btnSearch)
        Me.Controls.Add(Me.trvMean)
        Me.Controls.Add(Me.txtMean)
        Me.Controls.Add(Me.lbWords)
        Me.Controls.Add(Me.txtSearch)
        Me.Controls.Add(Me.tlbMainMenu)
        Me.Controls.Add(Me.lbOldWords)
        Me.KeyPreview = True
        Me.Menu = Me.mmEmpty
        Me.Name = "Talletro"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lbMean As System.Windows.Forms.ListBox
    Friend WithEvents trvMean As System.Windows.Forms.TreeView
    Friend WithEvents lbWords As System.Windows.Forms.ListBox
    Friend WithEvents tmrSearch As System.Windows.Forms.Timer
    Friend WithEvents inpTastatur As Microsoft.WindowsCE.Forms.InputPanel
    Friend WithEvents tlbMainMenu As System.Windows.Forms.ToolBar
    Friend WithEvents imglMainMenu As System.Windows.Forms.ImageList
    Friend WithEvents tlbbLanguage As System.Windows.Forms.ToolBarButton
    Friend WithEvents tlbbBack As System.Windows.Forms.ToolBarButton
    Friend WithEvents mmiFile As System.Windows.Forms.MenuItem
    Friend WithEvents mmiOptions As System.Windows.Forms.MenuItem
    Friend WithEvents mmiEdit As System.Windows.Forms.MenuItem
    Friend WithEvents tlbbForward As System.Windows.Forms.ToolBarButton
    Friend WithEvents tlbbFile As System.Windows.Forms.ToolBarButton
    Friend WithEvents tlbbEdit As System.Windows.Forms.ToolBarButton
    Friend WithEvents tlbbHelp As System.Windows.Forms.ToolBarButton
    Friend WithEvents tlbbSpacer1 As System.Windows.Forms.ToolBarButton
    Friend WithEvents tlbbSpacer2 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ctmFile As System.Windows.Forms.ContextMenu
    Friend WithEvents mmiClose As System.Windows.Forms.MenuItem
    Friend WithEvents mmiDictionary As System.Windows.Forms.MenuItem
    Friend WithEvents mmiDicEnGe As System.Windows.Forms.MenuItem
    Friend WithEvents mmiDicGeEn As System.Windows.Forms.MenuItem
    Friend WithEvents cmiClose As System.Windows.Forms.MenuItem
    Friend WithEvents cmiSep1 As System.Windows.Forms.MenuItem
    Friend WithEvents cmiDictionary As System.Windows.Forms.MenuItem
    Friend WithEvents cmiDicEnGe As System.Windows.Forms.MenuItem
    Friend WithEvents cmiDicGeEn As System.Windows.Forms.MenuItem
    Friend WithEvents cmiOptions As System.Windows.Forms.MenuItem
    Friend WithEvents mmiSep1 As System.Windows.Forms.MenuItem
    Friend WithEvents ctmEdit As System.Windows.Forms.ContextMenu
    Friend WithEvents mmiAddEntry As System.Windows.Forms.MenuItem
    Friend WithEvents txtMean As System.Windows.Forms.TextBox
    Friend WithEvents mmiSep2 As System.Windows.Forms.MenuItem
    Friend WithEvents mmiDeleteEntry As System.Windows.Forms.MenuItem
    Friend WithEvents mmiEditEntry As System.Windows.Forms.MenuItem
    Friend WithEvents mmiQuestionmark As System.Windows.Forms.MenuItem
    Friend WithEvents mmiInfo As System.Windows.Forms.MenuItem
    Friend WithEvents cmiAddEntry As System.Windows.Forms.MenuItem
    Friend WithEvents cmiSep2 As System.Windows.Forms.MenuItem
    Friend WithEvents cmiDeleteEntry As System.Windows.Forms.MenuItem
    Friend WithEvents cmiEditEntry As System.Windows.Forms.MenuItem
    Friend WithEvents ctmQuestionmark As System.Windows.Forms.ContextMenu
    Friend WithEvents cmiInfo As System.Windows.Forms.MenuItem
    Friend WithEvents txtSearch As System.Windows.Forms.TextBox
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents ofdShowDB As System.Windows.Forms.OpenFileDialog
    Friend WithEvents mmMenu As System.Windows.Forms.MainMenu
    Friend WithEvents tmrRestartSearchDB As System.Windows.Forms.Timer
    Friend WithEvents tmrReg As System.Windows.Forms.Timer
    Friend WithEvents mmiShowReg As System.Windows.Forms.MenuItem
    Friend WithEvents cmiShowReg As System.Windows.Forms.MenuItem
    Friend WithEvents mmEmpty As System.Windows.Forms.MainMenu
    Friend WithEvents tlbbSpacer3 As System.Windows.Forms.ToolBarButton
    Friend WithEvents tlbbSpacer4 As System.Windows.Forms.ToolBarButton
    Friend WithEvents tlbbSpacer5 As System.Windows.Forms.ToolBarButton
    Friend WithEvents lblPOSlbMean As System.Windows.Forms.Label
    Friend WithEvents lbOldWords As System.Windows.Forms.ListBox
    Friend WithEvents cmiSearchWord As System.Windows.Forms.MenuItem
    Protected Friend WithEvents ctmSearchWord As System.Windows.Forms.ContextMenu
    Friend WithEvents tmrRemWords As System.Windows.Forms.Timer
    Friend WithEvents cmiVerbs As System.Windows.Forms.MenuItem
    Friend WithEvents mmiVerbs As System.Windows.Forms.MenuItem
    Friend WithEvents tmrSelectTextSearch As System.Windows.Forms.Timer
    Friend WithEvents ntfBackground As OpenNETCF.Windows.Forms.NotifyIcon
    Friend WithEvents tmrSearchInverted As System.Windows.Forms.Timer

#End Region

End Class
