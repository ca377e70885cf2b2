<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Options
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

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim TreeNode1 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Adverb")
        Dim TreeNode2 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("ein bisschen")
        Dim TreeNode3 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Pronomen")
        Dim TreeNode4 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("wenig")
        Dim TreeNode5 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("weniger")
        Me.tbcOptions = New System.Windows.Forms.TabControl()
        Me.tbpSettings = New System.Windows.Forms.TabPage()
        Me.lblTaskIcon = New System.Windows.Forms.Label()
        Me.chbSymbol = New System.Windows.Forms.CheckBox()
        Me.cmbSearchMethod = New System.Windows.Forms.ComboBox()
        Me.pnlOptionsAutoSearch = New System.Windows.Forms.Panel()
        Me.llblInfoSimple = New System.Windows.Forms.LinkLabel()
        Me.llblInfoGlobal = New System.Windows.Forms.LinkLabel()
        Me.rbtnTXTglobal = New System.Windows.Forms.RadioButton()
        Me.llblInfoExtended = New System.Windows.Forms.LinkLabel()
        Me.cmbDelay = New System.Windows.Forms.ComboBox()
        Me.rbtnTXTsimple = New System.Windows.Forms.RadioButton()
        Me.lblSearchDelay = New System.Windows.Forms.Label()
        Me.rbtnTXTextended = New System.Windows.Forms.RadioButton()
        Me.lblS = New System.Windows.Forms.Label()
        Me.cmbUserLanguage = New System.Windows.Forms.ComboBox()
        Me.lblUserLanguage = New System.Windows.Forms.Label()
        Me.lblHowToSearch = New System.Windows.Forms.Label()
        Me.tbpDisplayResults = New System.Windows.Forms.TabPage()
        Me.lbExample = New System.Windows.Forms.ListBox()
        Me.lblPOSlbExample = New System.Windows.Forms.Label()
        Me.cmbNodesColor = New System.Windows.Forms.ComboBox()
        Me.lblNodesColor = New System.Windows.Forms.Label()
        Me.pnlDisplayMeaning = New System.Windows.Forms.Panel()
        Me.rbtnEnumeration = New System.Windows.Forms.RadioButton()
        Me.rbtnTree = New System.Windows.Forms.RadioButton()
        Me.rbtnList = New System.Windows.Forms.RadioButton()
        Me.lblDisplayMeaning = New System.Windows.Forms.Label()
        Me.txtExample = New System.Windows.Forms.TextBox()
        Me.trvExample = New System.Windows.Forms.TreeView()
        Me.tbpDesign = New System.Windows.Forms.TabPage()
        Me.lblBGColorExample = New System.Windows.Forms.Label()
        Me.lblDesignMenu = New System.Windows.Forms.Label()
        Me.cmbDesignMenu = New System.Windows.Forms.ComboBox()
        Me.lblDesignSurface = New System.Windows.Forms.Label()
        Me.cmbColorSurface = New System.Windows.Forms.ComboBox()
        Me.tbpData = New System.Windows.Forms.TabPage()
        Me.lblNotEnoughStorage = New System.Windows.Forms.Label()
        Me.chbDBFolder = New System.Windows.Forms.CheckBox()
        Me.lblSelectStorageCard = New System.Windows.Forms.Label()
        Me.cmbSelectStorageCard = New System.Windows.Forms.ComboBox()
        Me.lblSpacer2 = New System.Windows.Forms.Label()
        Me.lblDBDescription = New System.Windows.Forms.Label()
        Me.lblDB = New System.Windows.Forms.Label()
        Me.btnMoveDB = New System.Windows.Forms.Button()
        Me.tmrCheckStorageCards = New System.Windows.Forms.Timer()
        Me.tbcOptions.SuspendLayout()
        Me.tbpSettings.SuspendLayout()
        Me.pnlOptionsAutoSearch.SuspendLayout()
        Me.tbpDisplayResults.SuspendLayout()
        Me.pnlDisplayMeaning.SuspendLayout()
        Me.tbpDesign.SuspendLayout()
        Me.tbpData.SuspendLayout()
        Me.SuspendLayout()
        '
        'tbcOptions
        '
        Me.tbcOptions.Controls.Add(Me.tbpSettings)
        Me.tbcOptions.Controls.Add(Me.tbpDisplayResults)
        Me.tbcOptions.Controls.Add(Me.tbpDesign)
        Me.tbcOptions.Controls.Add(Me.tbpData)
        Me.tbcOptions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tbcOptions.Location = New System.Drawing.Point(0, 0)
        Me.tbcOptions.Name = "tbcOptions"
        Me.tbcOptions.SelectedIndex = 0
        Me.tbcOptions.Size = New System.Drawing.Size(240, 294)
        Me.tbcOptions.TabIndex = 19
        '
        'tbpSettings
        '
        Me.tbpSettings.AutoScroll = True
        Me.tbpSettings.Controls.Add(Me.lblTaskIcon)
        Me.tbpSettings.Controls.Add(Me.chbSymbol)
        Me.tbpSettings.Controls.Add(Me.cmbSearchMethod)
        Me.tbpSettings.Controls.Add(Me.pnlOptionsAutoSearch)
        Me.tbpSettings.Controls.Add(Me.cmbUserLanguage)
        Me.tbpSettings.Controls.Add(Me.lblUserLanguage)
        Me.tbpSettings.Controls.Add(Me.lblHowToSearch)
        Me.tbpSettings.Location = New System.Drawing.Point(0, 0)
        Me.tbpSettings.Name = "tbpSettings"
        Me.tbpSettings.Size = New System.Drawing.Size(240, 271)
        Me.tbpSettings.Text = "Allgemein"
        '
        'lblTaskIcon
        '
        Me.lblTaskIcon.ForeColor = System.Drawing.Color.Blue
        Me.lblTaskIcon.Location = New System.Drawing.Point(2, 217)
        Me.lblTaskIcon.Name = "lblTaskIcon"
        Me.lblTaskIcon.Size = New System.Drawing.Size(191, 20)
        Me.lblTaskIcon.Text = "Symbol zum Schnellstart"
        '
        'chbSymbol
        '
        Me.chbSymbol.Location = New System.Drawing.Point(2, 239)
        Me.chbSymbol.Name = "chbSymbol"
        Me.chbSymbol.Size = New System.Drawing.Size(234, 20)
        Me.chbSymbol.TabIndex = 58
        Me.chbSymbol.Tag = ""
        Me.chbSymbol.Text = "einblenden (nicht immer unterstützt)"
        '
        'cmbSearchMethod
        '
        Me.cmbSearchMethod.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbSearchMethod.Items.Add("Per Knopf / Button (empfohlen)")
        Me.cmbSearchMethod.Items.Add("Automatisch")
        Me.cmbSearchMethod.Location = New System.Drawing.Point(2, 24)
        Me.cmbSearchMethod.Name = "cmbSearchMethod"
        Me.cmbSearchMethod.Size = New System.Drawing.Size(236, 22)
        Me.cmbSearchMethod.TabIndex = 52
        '
        'pnlOptionsAutoSearch
        '
        Me.pnlOptionsAutoSearch.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlOptionsAutoSearch.Controls.Add(Me.llblInfoSimple)
        Me.pnlOptionsAutoSearch.Controls.Add(Me.llblInfoGlobal)
        Me.pnlOptionsAutoSearch.Controls.Add(Me.rbtnTXTglobal)
        Me.pnlOptionsAutoSearch.Controls.Add(Me.llblInfoExtended)
        Me.pnlOptionsAutoSearch.Controls.Add(Me.cmbDelay)
        Me.pnlOptionsAutoSearch.Controls.Add(Me.rbtnTXTsimple)
        Me.pnlOptionsAutoSearch.Controls.Add(Me.lblSearchDelay)
        Me.pnlOptionsAutoSearch.Controls.Add(Me.rbtnTXTextended)
        Me.pnlOptionsAutoSearch.Controls.Add(Me.lblS)
        Me.pnlOptionsAutoSearch.Location = New System.Drawing.Point(0, 52)
        Me.pnlOptionsAutoSearch.Name = "pnlOptionsAutoSearch"
        Me.pnlOptionsAutoSearch.Size = New System.Drawing.Size(240, 108)
        '
        'llblInfoSimple
        '
        Me.llblInfoSimple.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.llblInfoSimple.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.llblInfoSimple.ForeColor = System.Drawing.Color.Gray
        Me.llblInfoSimple.Location = New System.Drawing.Point(208, 0)
        Me.llblInfoSimple.Name = "llblInfoSimple"
        Me.llblInfoSimple.Size = New System.Drawing.Size(30, 20)
        Me.llblInfoSimple.TabIndex = 56
        Me.llblInfoSimple.Text = "Info"
        Me.llblInfoSimple.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'llblInfoGlobal
        '
        Me.llblInfoGlobal.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.llblInfoGlobal.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.llblInfoGlobal.ForeColor = System.Drawing.Color.Gray
        Me.llblInfoGlobal.Location = New System.Drawing.Point(207, 52)
        Me.llblInfoGlobal.Name = "llblInfoGlobal"
        Me.llblInfoGlobal.Size = New System.Drawing.Size(30, 20)
        Me.llblInfoGlobal.TabIndex = 62
        Me.llblInfoGlobal.Text = "Info"
        Me.llblInfoGlobal.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'rbtnTXTglobal
        '
        Me.rbtnTXTglobal.Location = New System.Drawing.Point(2, 52)
        Me.rbtnTXTglobal.Name = "rbtnTXTglobal"
        Me.rbtnTXTglobal.Size = New System.Drawing.Size(193, 20)
        Me.rbtnTXTglobal.TabIndex = 16
        Me.rbtnTXTglobal.TabStop = False
        Me.rbtnTXTglobal.Text = "umfassende Suche"
        '
        'llblInfoExtended
        '
        Me.llblInfoExtended.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.llblInfoExtended.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.llblInfoExtended.ForeColor = System.Drawing.Color.Gray
        Me.llblInfoExtended.Location = New System.Drawing.Point(208, 26)
        Me.llblInfoExtended.Name = "llblInfoExtended"
        Me.llblInfoExtended.Size = New System.Drawing.Size(30, 20)
        Me.llblInfoExtended.TabIndex = 61
        Me.llblInfoExtended.Text = "Info"
        Me.llblInfoExtended.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cmbDelay
        '
        Me.cmbDelay.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbDelay.Items.Add("0,5")
        Me.cmbDelay.Items.Add("0,75")
        Me.cmbDelay.Items.Add("1,0")
        Me.cmbDelay.Items.Add("1,5")
        Me.cmbDelay.Items.Add("2,0")
        Me.cmbDelay.Items.Add("2,5")
        Me.cmbDelay.Location = New System.Drawing.Point(176, 79)
        Me.cmbDelay.Name = "cmbDelay"
        Me.cmbDelay.Size = New System.Drawing.Size(46, 22)
        Me.cmbDelay.TabIndex = 11
        '
        'rbtnTXTsimple
        '
        Me.rbtnTXTsimple.Checked = True
        Me.rbtnTXTsimple.Location = New System.Drawing.Point(2, 0)
        Me.rbtnTXTsimple.Name = "rbtnTXTsimple"
        Me.rbtnTXTsimple.Size = New System.Drawing.Size(193, 20)
        Me.rbtnTXTsimple.TabIndex = 1
        Me.rbtnTXTsimple.Text = "einfache Suche (empfohlen)"
        '
        'lblSearchDelay
        '
        Me.lblSearchDelay.ForeColor = System.Drawing.Color.Blue
        Me.lblSearchDelay.Location = New System.Drawing.Point(2, 81)
        Me.lblSearchDelay.Name = "lblSearchDelay"
        Me.lblSearchDelay.Size = New System.Drawing.Size(111, 20)
        Me.lblSearchDelay.Text = "Suchverzögerung:"
        '
        'rbtnTXTextended
        '
        Me.rbtnTXTextended.Location = New System.Drawing.Point(2, 26)
        Me.rbtnTXTextended.Name = "rbtnTXTextended"
        Me.rbtnTXTextended.Size = New System.Drawing.Size(153, 20)
        Me.rbtnTXTextended.TabIndex = 0
        Me.rbtnTXTextended.TabStop = False
        Me.rbtnTXTextended.Text = "erweiterte Suche"
        '
        'lblS
        '
        Me.lblS.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblS.Location = New System.Drawing.Point(228, 81)
        Me.lblS.Name = "lblS"
        Me.lblS.Size = New System.Drawing.Size(10, 20)
        Me.lblS.Text = "s"
        '
        'cmbUserLanguage
        '
        Me.cmbUserLanguage.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbUserLanguage.Items.Add("Deutsch")
        Me.cmbUserLanguage.Items.Add("Englisch")
        Me.cmbUserLanguage.Location = New System.Drawing.Point(2, 185)
        Me.cmbUserLanguage.Name = "cmbUserLanguage"
        Me.cmbUserLanguage.Size = New System.Drawing.Size(236, 22)
        Me.cmbUserLanguage.TabIndex = 51
        '
        'lblUserLanguage
        '
        Me.lblUserLanguage.ForeColor = System.Drawing.Color.Blue
        Me.lblUserLanguage.Location = New System.Drawing.Point(2, 162)
        Me.lblUserLanguage.Name = "lblUserLanguage"
        Me.lblUserLanguage.Size = New System.Drawing.Size(234, 20)
        Me.lblUserLanguage.Text = "Sprache der Benutzeroberfläche"
        '
        'lblHowToSearch
        '
        Me.lblHowToSearch.ForeColor = System.Drawing.Color.Blue
        Me.lblHowToSearch.Location = New System.Drawing.Point(2, 5)
        Me.lblHowToSearch.Name = "lblHowToSearch"
        Me.lblHowToSearch.Size = New System.Drawing.Size(232, 20)
        Me.lblHowToSearch.Text = "Wie möchten Sie suchen?"
        '
        'tbpDisplayResults
        '
        Me.tbpDisplayResults.AutoScroll = True
        Me.tbpDisplayResults.Controls.Add(Me.lbExample)
        Me.tbpDisplayResults.Controls.Add(Me.lblPOSlbExample)
        Me.tbpDisplayResults.Controls.Add(Me.cmbNodesColor)
        Me.tbpDisplayResults.Controls.Add(Me.lblNodesColor)
        Me.tbpDisplayResults.Controls.Add(Me.pnlDisplayMeaning)
        Me.tbpDisplayResults.Controls.Add(Me.lblDisplayMeaning)
        Me.tbpDisplayResults.Controls.Add(Me.txtExample)
        Me.tbpDisplayResults.Controls.Add(Me.trvExample)
        Me.tbpDisplayResults.Location = New System.Drawing.Point(0, 0)
        Me.tbpDisplayResults.Name = "tbpDisplayResults"
        Me.tbpDisplayResults.Size = New System.Drawing.Size(232, 268)
        Me.tbpDisplayResults.Text = "Ausgabe"
        '
        'lbExample
        '
        Me.lbExample.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbExample.Items.Add("ein bisschen")
        Me.lbExample.Items.Add("wenig")
        Me.lbExample.Items.Add("weniger")
        Me.lbExample.Location = New System.Drawing.Point(2, 47)
        Me.lbExample.Name = "lbExample"
        Me.lbExample.Size = New System.Drawing.Size(268, 86)
        Me.lbExample.TabIndex = 44
        '
        'lblPOSlbExample
        '
        Me.lblPOSlbExample.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblPOSlbExample.ForeColor = System.Drawing.Color.Blue
        Me.lblPOSlbExample.Location = New System.Drawing.Point(2, 133)
        Me.lblPOSlbExample.Name = "lblPOSlbExample"
        Me.lblPOSlbExample.Size = New System.Drawing.Size(268, 20)
        Me.lblPOSlbExample.Text = "Adverb"
        Me.lblPOSlbExample.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'cmbNodesColor
        '
        Me.cmbNodesColor.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbNodesColor.Items.Add("Blau")
        Me.cmbNodesColor.Items.Add("Rot")
        Me.cmbNodesColor.Items.Add("Lila")
        Me.cmbNodesColor.Items.Add("Schwarz")
        Me.cmbNodesColor.Location = New System.Drawing.Point(197, 154)
        Me.cmbNodesColor.Name = "cmbNodesColor"
        Me.cmbNodesColor.Size = New System.Drawing.Size(57, 22)
        Me.cmbNodesColor.TabIndex = 33
        '
        'lblNodesColor
        '
        Me.lblNodesColor.Location = New System.Drawing.Point(2, 156)
        Me.lblNodesColor.Name = "lblNodesColor"
        Me.lblNodesColor.Size = New System.Drawing.Size(156, 20)
        Me.lblNodesColor.Text = "Farbe der Wortart:"
        '
        'pnlDisplayMeaning
        '
        Me.pnlDisplayMeaning.Controls.Add(Me.rbtnEnumeration)
        Me.pnlDisplayMeaning.Controls.Add(Me.rbtnTree)
        Me.pnlDisplayMeaning.Controls.Add(Me.rbtnList)
        Me.pnlDisplayMeaning.Location = New System.Drawing.Point(0, 22)
        Me.pnlDisplayMeaning.Name = "pnlDisplayMeaning"
        Me.pnlDisplayMeaning.Size = New System.Drawing.Size(240, 25)
        '
        'rbtnEnumeration
        '
        Me.rbtnEnumeration.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rbtnEnumeration.Location = New System.Drawing.Point(148, 3)
        Me.rbtnEnumeration.Name = "rbtnEnumeration"
        Me.rbtnEnumeration.Size = New System.Drawing.Size(92, 20)
        Me.rbtnEnumeration.TabIndex = 21
        Me.rbtnEnumeration.TabStop = False
        Me.rbtnEnumeration.Text = "Aufzählung"
        '
        'rbtnTree
        '
        Me.rbtnTree.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rbtnTree.Checked = True
        Me.rbtnTree.Location = New System.Drawing.Point(2, 3)
        Me.rbtnTree.Name = "rbtnTree"
        Me.rbtnTree.Size = New System.Drawing.Size(65, 20)
        Me.rbtnTree.TabIndex = 20
        Me.rbtnTree.Text = "Baum"
        '
        'rbtnList
        '
        Me.rbtnList.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rbtnList.Location = New System.Drawing.Point(74, 3)
        Me.rbtnList.Name = "rbtnList"
        Me.rbtnList.Size = New System.Drawing.Size(63, 20)
        Me.rbtnList.TabIndex = 19
        Me.rbtnList.TabStop = False
        Me.rbtnList.Text = "Liste"
        '
        'lblDisplayMeaning
        '
        Me.lblDisplayMeaning.ForeColor = System.Drawing.Color.Blue
        Me.lblDisplayMeaning.Location = New System.Drawing.Point(2, 5)
        Me.lblDisplayMeaning.Name = "lblDisplayMeaning"
        Me.lblDisplayMeaning.Size = New System.Drawing.Size(226, 20)
        Me.lblDisplayMeaning.Text = "Ausgabe der Suchergebnisse"
        '
        'txtExample
        '
        Me.txtExample.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtExample.Location = New System.Drawing.Point(2, 47)
        Me.txtExample.Multiline = True
        Me.txtExample.Name = "txtExample"
        Me.txtExample.Size = New System.Drawing.Size(268, 101)
        Me.txtExample.TabIndex = 45
        Me.txtExample.Text = "ein bisschen; wenig; weniger"
        '
        'trvExample
        '
        Me.trvExample.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.trvExample.Location = New System.Drawing.Point(2, 47)
        Me.trvExample.Name = "trvExample"
        TreeNode2.Text = "ein bisschen"
        TreeNode1.Nodes.AddRange(New System.Windows.Forms.TreeNode() {TreeNode2})
        TreeNode1.Text = "Adverb"
        TreeNode4.Text = "wenig"
        TreeNode5.Text = "weniger"
        TreeNode3.Nodes.AddRange(New System.Windows.Forms.TreeNode() {TreeNode4, TreeNode5})
        TreeNode3.Text = "Pronomen"
        Me.trvExample.Nodes.AddRange(New System.Windows.Forms.TreeNode() {TreeNode1, TreeNode3})
        Me.trvExample.Size = New System.Drawing.Size(268, 101)
        Me.trvExample.TabIndex = 34
        '
        'tbpDesign
        '
        Me.tbpDesign.Controls.Add(Me.lblBGColorExample)
        Me.tbpDesign.Controls.Add(Me.lblDesignMenu)
        Me.tbpDesign.Controls.Add(Me.cmbDesignMenu)
        Me.tbpDesign.Controls.Add(Me.lblDesignSurface)
        Me.tbpDesign.Controls.Add(Me.cmbColorSurface)
        Me.tbpDesign.Location = New System.Drawing.Point(0, 0)
        Me.tbpDesign.Name = "tbpDesign"
        Me.tbpDesign.Size = New System.Drawing.Size(232, 268)
        Me.tbpDesign.Text = "Design"
        '
        'lblBGColorExample
        '
        Me.lblBGColorExample.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblBGColorExample.Location = New System.Drawing.Point(2, 107)
        Me.lblBGColorExample.Name = "lblBGColorExample"
        Me.lblBGColorExample.Size = New System.Drawing.Size(228, 22)
        '
        'lblDesignMenu
        '
        Me.lblDesignMenu.ForeColor = System.Drawing.Color.Blue
        Me.lblDesignMenu.Location = New System.Drawing.Point(2, 4)
        Me.lblDesignMenu.Name = "lblDesignMenu"
        Me.lblDesignMenu.Size = New System.Drawing.Size(236, 19)
        Me.lblDesignMenu.Text = "Design des Hauptmenüs"
        '
        'cmbDesignMenu
        '
        Me.cmbDesignMenu.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbDesignMenu.Items.Add("Nur Symbole")
        Me.cmbDesignMenu.Items.Add("Symbole und Text")
        Me.cmbDesignMenu.Location = New System.Drawing.Point(2, 26)
        Me.cmbDesignMenu.Name = "cmbDesignMenu"
        Me.cmbDesignMenu.Size = New System.Drawing.Size(228, 22)
        Me.cmbDesignMenu.TabIndex = 44
        '
        'lblDesignSurface
        '
        Me.lblDesignSurface.ForeColor = System.Drawing.Color.Blue
        Me.lblDesignSurface.Location = New System.Drawing.Point(2, 60)
        Me.lblDesignSurface.Name = "lblDesignSurface"
        Me.lblDesignSurface.Size = New System.Drawing.Size(236, 19)
        Me.lblDesignSurface.Text = "Design der Benutzeroberfläche"
        '
        'cmbColorSurface
        '
        Me.cmbColorSurface.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbColorSurface.Items.Add("Beige (Standard)")
        Me.cmbColorSurface.Items.Add("Grau")
        Me.cmbColorSurface.Items.Add("Weiß")
        Me.cmbColorSurface.Items.Add("Blau")
        Me.cmbColorSurface.Location = New System.Drawing.Point(2, 82)
        Me.cmbColorSurface.Name = "cmbColorSurface"
        Me.cmbColorSurface.Size = New System.Drawing.Size(228, 22)
        Me.cmbColorSurface.TabIndex = 43
        '
        'tbpData
        '
        Me.tbpData.AutoScroll = True
        Me.tbpData.Controls.Add(Me.lblNotEnoughStorage)
        Me.tbpData.Controls.Add(Me.chbDBFolder)
        Me.tbpData.Controls.Add(Me.lblSelectStorageCard)
        Me.tbpData.Controls.Add(Me.cmbSelectStorageCard)
        Me.tbpData.Controls.Add(Me.lblSpacer2)
        Me.tbpData.Controls.Add(Me.lblDBDescription)
        Me.tbpData.Controls.Add(Me.lblDB)
        Me.tbpData.Controls.Add(Me.btnMoveDB)
        Me.tbpData.Location = New System.Drawing.Point(0, 0)
        Me.tbpData.Name = "tbpData"
        Me.tbpData.Size = New System.Drawing.Size(232, 268)
        Me.tbpData.Text = "Daten"
        '
        'lblNotEnoughStorage
        '
        Me.lblNotEnoughStorage.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblNotEnoughStorage.ForeColor = System.Drawing.Color.Red
        Me.lblNotEnoughStorage.Location = New System.Drawing.Point(2, 178)
        Me.lblNotEnoughStorage.Name = "lblNotEnoughStorage"
        Me.lblNotEnoughStorage.Size = New System.Drawing.Size(232, 20)
        Me.lblNotEnoughStorage.Text = "Nicht genug Speicherplatz!"
        Me.lblNotEnoughStorage.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblNotEnoughStorage.Visible = False
        '
        'chbDBFolder
        '
        Me.chbDBFolder.Checked = True
        Me.chbDBFolder.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chbDBFolder.Location = New System.Drawing.Point(2, 150)
        Me.chbDBFolder.Name = "chbDBFolder"
        Me.chbDBFolder.Size = New System.Drawing.Size(218, 20)
        Me.chbDBFolder.TabIndex = 6
        Me.chbDBFolder.Text = "Ordner anlegen (TalletroDB)"
        '
        'lblSelectStorageCard
        '
        Me.lblSelectStorageCard.Location = New System.Drawing.Point(2, 99)
        Me.lblSelectStorageCard.Name = "lblSelectStorageCard"
        Me.lblSelectStorageCard.Size = New System.Drawing.Size(201, 20)
        Me.lblSelectStorageCard.Text = "Bitte wählen Sie eine Speicherkarte"
        '
        'cmbSelectStorageCard
        '
        Me.cmbSelectStorageCard.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbSelectStorageCard.Location = New System.Drawing.Point(2, 122)
        Me.cmbSelectStorageCard.Name = "cmbSelectStorageCard"
        Me.cmbSelectStorageCard.Size = New System.Drawing.Size(248, 22)
        Me.cmbSelectStorageCard.TabIndex = 4
        '
        'lblSpacer2
        '
        Me.lblSpacer2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSpacer2.Location = New System.Drawing.Point(3, 230)
        Me.lblSpacer2.Name = "lblSpacer2"
        Me.lblSpacer2.Size = New System.Drawing.Size(234, 20)
        '
        'lblDBDescription
        '
        Me.lblDBDescription.Location = New System.Drawing.Point(2, 23)
        Me.lblDBDescription.Name = "lblDBDescription"
        Me.lblDBDescription.Size = New System.Drawing.Size(234, 60)
        Me.lblDBDescription.Text = "Hier haben Sie die Möglichkeit, die Wörterbuch - Datenbank auf eine Speicherkarte" & _
            " zu verschieben, um Speicher auf dem Gerät freizugeben."
        '
        'lblDB
        '
        Me.lblDB.ForeColor = System.Drawing.Color.Blue
        Me.lblDB.Location = New System.Drawing.Point(2, 4)
        Me.lblDB.Name = "lblDB"
        Me.lblDB.Size = New System.Drawing.Size(234, 20)
        Me.lblDB.Text = "Speicherort der Datenbank"
        '
        'btnMoveDB
        '
        Me.btnMoveDB.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnMoveDB.Location = New System.Drawing.Point(2, 207)
        Me.btnMoveDB.Name = "btnMoveDB"
        Me.btnMoveDB.Size = New System.Drawing.Size(248, 23)
        Me.btnMoveDB.TabIndex = 0
        Me.btnMoveDB.Text = "Datenbank verschieben"
        '
        'tmrCheckStorageCards
        '
        Me.tmrCheckStorageCards.Interval = 1000
        '
        'Options
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(240, 294)
        Me.Controls.Add(Me.tbcOptions)
        Me.KeyPreview = True
        Me.MinimizeBox = False
        Me.Name = "Options"
        Me.Text = "Talletro"
        Me.tbcOptions.ResumeLayout(False)
        Me.tbpSettings.ResumeLayout(False)
        Me.pnlOptionsAutoSearch.ResumeLayout(False)
        Me.tbpDisplayResults.ResumeLayout(False)
        Me.pnlDisplayMeaning.ResumeLayout(False)
        Me.tbpDesign.ResumeLayout(False)
        Me.tbpData.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tbcOptions As System.Windows.Forms.TabControl
    Friend WithEvents tbpSettings As System.Windows.Forms.TabPage
    Friend WithEvents tbpDisplayResults As System.Windows.Forms.TabPage
    Friend WithEvents tbpData As System.Windows.Forms.TabPage
    Friend WithEvents lblDBDescription As System.Windows.Forms.Label
    Friend WithEvents lblDB As System.Windows.Forms.Label
    Friend WithEvents btnMoveDB As System.Windows.Forms.Button
    Friend WithEvents trvExample As System.Windows.Forms.TreeView
    Friend WithEvents cmbNodesColor As System.Windows.Forms.ComboBox
    Friend WithEvents lblNodesColor As System.Windows.Forms.Label
    Friend WithEvents pnlDisplayMeaning As System.Windows.Forms.Panel
    Friend WithEvents rbtnEnumeration As System.Windows.Forms.RadioButton
    Friend WithEvents rbtnTree As System.Windows.Forms.RadioButton
    Friend WithEvents rbtnList As System.Windows.Forms.RadioButton
    Friend WithEvents lblDisplayMeaning As System.Windows.Forms.Label
    Friend WithEvents cmbSearchMethod As System.Windows.Forms.ComboBox
    Friend WithEvents pnlOptionsAutoSearch As System.Windows.Forms.Panel
    Friend WithEvents cmbDelay As System.Windows.Forms.ComboBox
    Friend WithEvents rbtnTXTsimple As System.Windows.Forms.RadioButton
    Friend WithEvents lblSearchDelay As System.Windows.Forms.Label
    Friend WithEvents rbtnTXTextended As System.Windows.Forms.RadioButton
    Friend WithEvents lblS As System.Windows.Forms.Label
    Friend WithEvents cmbUserLanguage As System.Windows.Forms.ComboBox
    Friend WithEvents lblUserLanguage As System.Windows.Forms.Label
    Friend WithEvents lblHowToSearch As System.Windows.Forms.Label
    Friend WithEvents lblSpacer2 As System.Windows.Forms.Label
    Friend WithEvents lblSelectStorageCard As System.Windows.Forms.Label
    Friend WithEvents cmbSelectStorageCard As System.Windows.Forms.ComboBox
    Friend WithEvents chbDBFolder As System.Windows.Forms.CheckBox
    Friend WithEvents tmrCheckStorageCards As System.Windows.Forms.Timer
    Friend WithEvents txtExample As System.Windows.Forms.TextBox
    Friend WithEvents lbExample As System.Windows.Forms.ListBox
    Friend WithEvents lblPOSlbExample As System.Windows.Forms.Label
    Friend WithEvents tbpDesign As System.Windows.Forms.TabPage
    Friend WithEvents lblBGColorExample As System.Windows.Forms.Label
    Friend WithEvents lblDesignMenu As System.Windows.Forms.Label
    Friend WithEvents cmbDesignMenu As System.Windows.Forms.ComboBox
    Friend WithEvents lblDesignSurface As System.Windows.Forms.Label
    Friend WithEvents cmbColorSurface As System.Windows.Forms.ComboBox
    Friend WithEvents llblInfoSimple As System.Windows.Forms.LinkLabel
    Friend WithEvents rbtnTXTglobal As System.Windows.Forms.RadioButton
    Friend WithEvents llblInfoGlobal As System.Windows.Forms.LinkLabel
    Friend WithEvents llblInfoExtended As System.Windows.Forms.LinkLabel
    Friend WithEvents chbSymbol As System.Windows.Forms.CheckBox
    Friend WithEvents lblTaskIcon As System.Windows.Forms.Label
    Friend WithEvents lblNotEnoughStorage As System.Windows.Forms.Label

End Class
