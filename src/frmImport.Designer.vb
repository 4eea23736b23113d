Partial Class frmImport
    Inherits System.Windows.Forms.Form

    'NOTE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut à nouveau être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmImport))
        Me.Label1 = New System.Windows.Forms.Label
        Me.btBrowseFile = New System.Windows.Forms.Button
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.gbPos = New System.Windows.Forms.GroupBox
        Me.gbEANOpt = New System.Windows.Forms.GroupBox
        Me.chkSkipExisting = New System.Windows.Forms.CheckBox
        Me.chkRemoveOldEAN = New System.Windows.Forms.CheckBox
        Me.chkSkipDuplicates = New System.Windows.Forms.CheckBox
        Me.chkAutoCompleteEAN = New System.Windows.Forms.CheckBox
        Me.chkAutoReplaceEAN = New System.Windows.Forms.CheckBox
        Me.gbArtInfo = New System.Windows.Forms.GroupBox
        Me.tbEANPrefix = New C1.Win.C1Input.C1NumericEdit
        Me.Label25 = New System.Windows.Forms.Label
        Me.chkAllowPrixVente0 = New System.Windows.Forms.CheckBox
        Me.chkAllowPrixAchatMoyen0 = New System.Windows.Forms.CheckBox
        Me.chkAllowPrixAchat0 = New System.Windows.Forms.CheckBox
        Me.chkAllowEmptyTail = New System.Windows.Forms.CheckBox
        Me.chkAllowEmptyColor = New System.Windows.Forms.CheckBox
        Me.Label24 = New System.Windows.Forms.Label
        Me.tbLongPos = New C1.Win.C1Input.C1TextBox
        Me.chkNoLong = New System.Windows.Forms.CheckBox
        Me.Label23 = New System.Windows.Forms.Label
        Me.tbPAMPos = New C1.Win.C1Input.C1TextBox
        Me.gbCalculPV = New System.Windows.Forms.GroupBox
        Me.Label21 = New System.Windows.Forms.Label
        Me.chkAutoPV = New System.Windows.Forms.CheckBox
        Me.tbMarge = New C1.Win.C1Input.C1NumericEdit
        Me.UcArrondi1 = New ImportProduit.ucArrondi
        Me.tbTailDef = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.tbTailPos = New C1.Win.C1Input.C1TextBox
        Me.tbEANPos = New C1.Win.C1Input.C1TextBox
        Me.tbCoulDef = New System.Windows.Forms.TextBox
        Me.chkNoTail = New System.Windows.Forms.CheckBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.chkNoEAN = New System.Windows.Forms.CheckBox
        Me.chkNoArtCode = New System.Windows.Forms.CheckBox
        Me.tbPAPos = New C1.Win.C1Input.C1TextBox
        Me.chkNoPV = New System.Windows.Forms.CheckBox
        Me.tbCoulPos = New C1.Win.C1Input.C1TextBox
        Me.tbArtPos = New C1.Win.C1Input.C1TextBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.chkNoPA = New System.Windows.Forms.CheckBox
        Me.chkNoCoul = New System.Windows.Forms.CheckBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.tbPVPos = New C1.Win.C1Input.C1TextBox
        Me.chkNoPAM = New System.Windows.Forms.CheckBox
        Me.gbModInfo = New System.Windows.Forms.GroupBox
        Me.tbObsPos = New C1.Win.C1Input.C1TextBox
        Me.chkNoObs = New System.Windows.Forms.CheckBox
        Me.Label22 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.tbModelPos = New C1.Win.C1Input.C1TextBox
        Me.tbCritSep = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.tbCritPos = New C1.Win.C1Input.C1TextBox
        Me.tbCatPos = New C1.Win.C1Input.C1TextBox
        Me.tbFournPos = New C1.Win.C1Input.C1TextBox
        Me.chkNoFourn = New System.Windows.Forms.CheckBox
        Me.tbSCatPos = New C1.Win.C1Input.C1TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.tbFournDef = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.chkNoSCat = New System.Windows.Forms.CheckBox
        Me.chkNoCrit = New System.Windows.Forms.CheckBox
        Me.tbScatDef = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.gbOptions = New System.Windows.Forms.GroupBox
        Me.tbDecimalSep = New System.Windows.Forms.TextBox
        Me.Label26 = New System.Windows.Forms.Label
        Me.chkAllowSkipPos = New System.Windows.Forms.CheckBox
        Me.chkNoArt = New System.Windows.Forms.CheckBox
        Me.chkCutToMaxLength = New System.Windows.Forms.CheckBox
        Me.tbItemSep = New System.Windows.Forms.TextBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.chkConvertUpper = New System.Windows.Forms.CheckBox
        Me.btStart = New System.Windows.Forms.Button
        Me.btExit = New System.Windows.Forms.Button
        Me.Label12 = New System.Windows.Forms.Label
        Me.btTestDB = New System.Windows.Forms.Button
        Me.Label14 = New System.Windows.Forms.Label
        Me.gbDB = New System.Windows.Forms.GroupBox
        Me.tbServer = New System.Windows.Forms.TextBox
        Me.tbDataBase = New System.Windows.Forms.TextBox
        Me.DSPhase1 = New C1.Data.C1DataSet
        Me.schemaDef = New C1.Data.C1SchemaDef
        Me.DSPhase2 = New C1.Data.C1DataSet
        Me.DSPhase3 = New C1.Data.C1DataSet
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.tbWorkingFile = New System.Windows.Forms.TextBox
        Me.DSPhase4 = New C1.Data.C1DataSet
        Me.btCheckAndSave = New System.Windows.Forms.Button
        Me.btHelp = New System.Windows.Forms.Button
        Me.gbPos.SuspendLayout()
        Me.gbEANOpt.SuspendLayout()
        Me.gbArtInfo.SuspendLayout()
        CType(Me.tbEANPrefix, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbLongPos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbPAMPos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbCalculPV.SuspendLayout()
        CType(Me.tbMarge, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbTailPos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbEANPos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbPAPos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbCoulPos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbArtPos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbPVPos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbModInfo.SuspendLayout()
        CType(Me.tbObsPos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbModelPos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbCritPos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbCatPos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbFournPos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbSCatPos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbOptions.SuspendLayout()
        Me.gbDB.SuspendLayout()
        CType(Me.DSPhase1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.schemaDef, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DSPhase2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DSPhase3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DSPhase4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(9, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(87, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Fichier de travail:"
        '
        'btBrowseFile
        '
        Me.btBrowseFile.Image = My.Resources.Resources.folder_yellow
        Me.btBrowseFile.Location = New System.Drawing.Point(405, 4)
        Me.btBrowseFile.Name = "btBrowseFile"
        Me.btBrowseFile.Size = New System.Drawing.Size(30, 23)
        Me.btBrowseFile.TabIndex = 2
        Me.btBrowseFile.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolTip1.SetToolTip(Me.btBrowseFile, "Parcourir le disque")
        Me.btBrowseFile.UseVisualStyleBackColor = True
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'gbPos
        '
        Me.gbPos.Controls.Add(Me.gbEANOpt)
        Me.gbPos.Controls.Add(Me.gbArtInfo)
        Me.gbPos.Controls.Add(Me.gbModInfo)
        Me.gbPos.Location = New System.Drawing.Point(12, 126)
        Me.gbPos.Name = "gbPos"
        Me.gbPos.Size = New System.Drawing.Size(672, 508)
        Me.gbPos.TabIndex = 5
        Me.gbPos.TabStop = False
        Me.gbPos.Text = "Définition des positions des éléments"
        '
        'gbEANOpt
        '
        Me.gbEANOpt.Controls.Add(Me.chkSkipExisting)
        Me.gbEANOpt.Controls.Add(Me.chkRemoveOldEAN)
        Me.gbEANOpt.Controls.Add(Me.chkSkipDuplicates)
        Me.gbEANOpt.Controls.Add(Me.chkAutoCompleteEAN)
        Me.gbEANOpt.Controls.Add(Me.chkAutoReplaceEAN)
        Me.gbEANOpt.Location = New System.Drawing.Point(476, 19)
        Me.gbEANOpt.Name = "gbEANOpt"
        Me.gbEANOpt.Size = New System.Drawing.Size(186, 174)
        Me.gbEANOpt.TabIndex = 1
        Me.gbEANOpt.TabStop = False
        Me.gbEANOpt.Text = "Options EAN"
        '
        'chkSkipExisting
        '
        Me.chkSkipExisting.Checked = My.MySettings.Default.SkipExistingEAN
        Me.chkSkipExisting.DataBindings.Add(New System.Windows.Forms.Binding("Checked", My.MySettings.Default, "SkipExistingEAN", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.chkSkipExisting.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkSkipExisting.Location = New System.Drawing.Point(6, 110)
        Me.chkSkipExisting.Name = "chkSkipExisting"
        Me.chkSkipExisting.Size = New System.Drawing.Size(174, 25)
        Me.chkSkipExisting.TabIndex = 3
        Me.chkSkipExisting.Text = "Sauter les codes EAN déjà présents dans la base"
        Me.ToolTip1.SetToolTip(Me.chkSkipExisting, "Cocher cette case si vous voulez que les lignes contenant des codes EAN déjà prés" & _
                "ents dans la base soient sautées.")
        Me.chkSkipExisting.UseVisualStyleBackColor = True
        '
        'chkRemoveOldEAN
        '
        Me.chkRemoveOldEAN.Checked = My.MySettings.Default.RemoveOldEAN
        Me.chkRemoveOldEAN.DataBindings.Add(New System.Windows.Forms.Binding("Checked", My.MySettings.Default, "RemoveOldEAN", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.chkRemoveOldEAN.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkRemoveOldEAN.Location = New System.Drawing.Point(6, 141)
        Me.chkRemoveOldEAN.Name = "chkRemoveOldEAN"
        Me.chkRemoveOldEAN.Size = New System.Drawing.Size(174, 25)
        Me.chkRemoveOldEAN.TabIndex = 4
        Me.chkRemoveOldEAN.Text = "Ecraser les codes EAN en double de la base"
        Me.ToolTip1.SetToolTip(Me.chkRemoveOldEAN, "Cocher cette case si vous voulez que les codes EAN qui se trouvent dans la base s" & _
                "oient supprimés en cas de doublon.")
        Me.chkRemoveOldEAN.UseVisualStyleBackColor = True
        '
        'chkSkipDuplicates
        '
        Me.chkSkipDuplicates.Checked = My.MySettings.Default.SkipDoubleEAN
        Me.chkSkipDuplicates.DataBindings.Add(New System.Windows.Forms.Binding("Checked", My.MySettings.Default, "SkipDoubleEAN", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.chkSkipDuplicates.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkSkipDuplicates.Location = New System.Drawing.Point(6, 79)
        Me.chkSkipDuplicates.Name = "chkSkipDuplicates"
        Me.chkSkipDuplicates.Size = New System.Drawing.Size(169, 25)
        Me.chkSkipDuplicates.TabIndex = 2
        Me.chkSkipDuplicates.Text = "Sauter les doublons de codes EAN du fichier"
        Me.ToolTip1.SetToolTip(Me.chkSkipDuplicates, "Cocher cette case si vous voulez que les lignes contenant des codes EAN déjà trai" & _
                "tés dans le fichier soient sautées.")
        Me.chkSkipDuplicates.UseVisualStyleBackColor = True
        '
        'chkAutoCompleteEAN
        '
        Me.chkAutoCompleteEAN.Checked = My.MySettings.Default.AutoComputeEANChar
        Me.chkAutoCompleteEAN.DataBindings.Add(New System.Windows.Forms.Binding("Checked", My.MySettings.Default, "AutoComputeEANChar", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.chkAutoCompleteEAN.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkAutoCompleteEAN.Location = New System.Drawing.Point(6, 17)
        Me.chkAutoCompleteEAN.Name = "chkAutoCompleteEAN"
        Me.chkAutoCompleteEAN.Size = New System.Drawing.Size(161, 25)
        Me.chkAutoCompleteEAN.TabIndex = 0
        Me.chkAutoCompleteEAN.Text = "Compléter automatiquement les codes de 12 caractères"
        Me.ToolTip1.SetToolTip(Me.chkAutoCompleteEAN, "Cocher cette case si vous avez des codes EAN sur 12 charactères et que le caractè" & _
                "re de controle doit être calculé automatiquement.")
        Me.chkAutoCompleteEAN.UseVisualStyleBackColor = True
        '
        'chkAutoReplaceEAN
        '
        Me.chkAutoReplaceEAN.Checked = My.MySettings.Default.AutoComputeInvalidEAN
        Me.chkAutoReplaceEAN.DataBindings.Add(New System.Windows.Forms.Binding("Checked", My.MySettings.Default, "AutoComputeInvalidEAN", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.chkAutoReplaceEAN.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkAutoReplaceEAN.Location = New System.Drawing.Point(6, 48)
        Me.chkAutoReplaceEAN.Name = "chkAutoReplaceEAN"
        Me.chkAutoReplaceEAN.Size = New System.Drawing.Size(169, 25)
        Me.chkAutoReplaceEAN.TabIndex = 1
        Me.chkAutoReplaceEAN.Text = "Remplacer les codes EAN invalides"
        Me.ToolTip1.SetToolTip(Me.chkAutoReplaceEAN, "Cocher cette case si vous voulez que les codes EAN invalides soient remplacés par " & _
                "des codes générés automatiquement par l'application (commencant par 55555)")
        Me.chkAutoReplaceEAN.UseVisualStyleBackColor = True
        '
        'gbArtInfo
        '
        Me.gbArtInfo.Controls.Add(Me.tbEANPrefix)
        Me.gbArtInfo.Controls.Add(Me.Label25)
        Me.gbArtInfo.Controls.Add(Me.chkAllowPrixVente0)
        Me.gbArtInfo.Controls.Add(Me.chkAllowPrixAchatMoyen0)
        Me.gbArtInfo.Controls.Add(Me.chkAllowPrixAchat0)
        Me.gbArtInfo.Controls.Add(Me.chkAllowEmptyTail)
        Me.gbArtInfo.Controls.Add(Me.chkAllowEmptyColor)
        Me.gbArtInfo.Controls.Add(Me.Label24)
        Me.gbArtInfo.Controls.Add(Me.tbLongPos)
        Me.gbArtInfo.Controls.Add(Me.chkNoLong)
        Me.gbArtInfo.Controls.Add(Me.Label23)
        Me.gbArtInfo.Controls.Add(Me.tbPAMPos)
        Me.gbArtInfo.Controls.Add(Me.gbCalculPV)
        Me.gbArtInfo.Controls.Add(Me.tbTailDef)
        Me.gbArtInfo.Controls.Add(Me.Label2)
        Me.gbArtInfo.Controls.Add(Me.Label8)
        Me.gbArtInfo.Controls.Add(Me.Label19)
        Me.gbArtInfo.Controls.Add(Me.Label20)
        Me.gbArtInfo.Controls.Add(Me.tbTailPos)
        Me.gbArtInfo.Controls.Add(Me.tbEANPos)
        Me.gbArtInfo.Controls.Add(Me.tbCoulDef)
        Me.gbArtInfo.Controls.Add(Me.chkNoTail)
        Me.gbArtInfo.Controls.Add(Me.Label17)
        Me.gbArtInfo.Controls.Add(Me.Label16)
        Me.gbArtInfo.Controls.Add(Me.chkNoEAN)
        Me.gbArtInfo.Controls.Add(Me.chkNoArtCode)
        Me.gbArtInfo.Controls.Add(Me.tbPAPos)
        Me.gbArtInfo.Controls.Add(Me.chkNoPV)
        Me.gbArtInfo.Controls.Add(Me.tbCoulPos)
        Me.gbArtInfo.Controls.Add(Me.tbArtPos)
        Me.gbArtInfo.Controls.Add(Me.Label18)
        Me.gbArtInfo.Controls.Add(Me.chkNoPA)
        Me.gbArtInfo.Controls.Add(Me.chkNoCoul)
        Me.gbArtInfo.Controls.Add(Me.Label7)
        Me.gbArtInfo.Controls.Add(Me.tbPVPos)
        Me.gbArtInfo.Controls.Add(Me.chkNoPAM)
        Me.gbArtInfo.Location = New System.Drawing.Point(9, 199)
        Me.gbArtInfo.Name = "gbArtInfo"
        Me.gbArtInfo.Size = New System.Drawing.Size(653, 300)
        Me.gbArtInfo.TabIndex = 2
        Me.gbArtInfo.TabStop = False
        Me.gbArtInfo.Text = "Données des articles"
        '
        'tbEANPrefix
        '
        Me.tbEANPrefix.DataBindings.Add(New System.Windows.Forms.Binding("Value", My.MySettings.Default, "EANPrefix", True))
        Me.tbEANPrefix.DataType = GetType(Integer)
        Me.tbEANPrefix.FormatType = CType(10, C1.Win.C1Input.FormatTypeEnum)
        Me.tbEANPrefix.Location = New System.Drawing.Point(279, 39)
        Me.tbEANPrefix.Name = "tbEANPrefix"
        Me.tbEANPrefix.Size = New System.Drawing.Size(88, 20)
        Me.tbEANPrefix.TabIndex = 7
        Me.tbEANPrefix.Tag = Nothing
        Me.tbEANPrefix.VisibleButtons = CType(0, C1.Win.C1Input.DropDownControlButtonFlags)
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(231, 42)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(42, 13)
        Me.Label25.TabIndex = 6
        Me.Label25.Text = "Préfixe:"
        '
        'chkAllowPrixVente0
        '
        Me.chkAllowPrixVente0.Checked = My.MySettings.Default.AllowPrixVente0
        Me.chkAllowPrixVente0.DataBindings.Add(New System.Windows.Forms.Binding("Checked", My.MySettings.Default, "AllowPrixVente0", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.chkAllowPrixVente0.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkAllowPrixVente0.Location = New System.Drawing.Point(234, 196)
        Me.chkAllowPrixVente0.Name = "chkAllowPrixVente0"
        Me.chkAllowPrixVente0.Size = New System.Drawing.Size(121, 18)
        Me.chkAllowPrixVente0.TabIndex = 34
        Me.chkAllowPrixVente0.Text = "Autoriser les prix à 0"
        Me.ToolTip1.SetToolTip(Me.chkAllowPrixVente0, "Cocher cette case si vous voulez laisser le programme importer, même si le prix e" & _
                "st à 0")
        Me.chkAllowPrixVente0.UseVisualStyleBackColor = True
        '
        'chkAllowPrixAchatMoyen0
        '
        Me.chkAllowPrixAchatMoyen0.Checked = My.MySettings.Default.AllowPrixAchatMoyen0
        Me.chkAllowPrixAchatMoyen0.DataBindings.Add(New System.Windows.Forms.Binding("Checked", My.MySettings.Default, "AllowPrixAchatMoyen0", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.chkAllowPrixAchatMoyen0.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkAllowPrixAchatMoyen0.Location = New System.Drawing.Point(234, 170)
        Me.chkAllowPrixAchatMoyen0.Name = "chkAllowPrixAchatMoyen0"
        Me.chkAllowPrixAchatMoyen0.Size = New System.Drawing.Size(121, 18)
        Me.chkAllowPrixAchatMoyen0.TabIndex = 30
        Me.chkAllowPrixAchatMoyen0.Text = "Autoriser les prix à 0"
        Me.ToolTip1.SetToolTip(Me.chkAllowPrixAchatMoyen0, "Cocher cette case si vous voulez laisser le programme importer, même si le prix e" & _
                "st à 0")
        Me.chkAllowPrixAchatMoyen0.UseVisualStyleBackColor = True
        '
        'chkAllowPrixAchat0
        '
        Me.chkAllowPrixAchat0.Checked = My.MySettings.Default.AllowPrixAchat0
        Me.chkAllowPrixAchat0.DataBindings.Add(New System.Windows.Forms.Binding("Checked", My.MySettings.Default, "AllowPrixAchat0", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.chkAllowPrixAchat0.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkAllowPrixAchat0.Location = New System.Drawing.Point(234, 144)
        Me.chkAllowPrixAchat0.Name = "chkAllowPrixAchat0"
        Me.chkAllowPrixAchat0.Size = New System.Drawing.Size(121, 18)
        Me.chkAllowPrixAchat0.TabIndex = 26
        Me.chkAllowPrixAchat0.Text = "Autoriser les prix à 0"
        Me.ToolTip1.SetToolTip(Me.chkAllowPrixAchat0, "Cocher cette case si vous voulez laisser le programme importer, même si le prix e" & _
                "st à 0")
        Me.chkAllowPrixAchat0.UseVisualStyleBackColor = True
        '
        'chkAllowEmptyTail
        '
        Me.chkAllowEmptyTail.Checked = My.MySettings.Default.AllowEmptyTail
        Me.chkAllowEmptyTail.DataBindings.Add(New System.Windows.Forms.Binding("Checked", My.MySettings.Default, "AllowEmptyTail", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.chkAllowEmptyTail.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkAllowEmptyTail.Location = New System.Drawing.Point(234, 92)
        Me.chkAllowEmptyTail.Name = "chkAllowEmptyTail"
        Me.chkAllowEmptyTail.Size = New System.Drawing.Size(144, 18)
        Me.chkAllowEmptyTail.TabIndex = 17
        Me.chkAllowEmptyTail.Text = "Autoriser les tailles vides"
        Me.ToolTip1.SetToolTip(Me.chkAllowEmptyTail, "Cocher cette case si vous avez des lignes contenant une taille vide." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "La valeur de" & _
                " la taille par défaut sera alors utilisée.")
        Me.chkAllowEmptyTail.UseVisualStyleBackColor = True
        '
        'chkAllowEmptyColor
        '
        Me.chkAllowEmptyColor.Checked = My.MySettings.Default.AllowEmptyCoul
        Me.chkAllowEmptyColor.DataBindings.Add(New System.Windows.Forms.Binding("Checked", My.MySettings.Default, "AllowEmptyCoul", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.chkAllowEmptyColor.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkAllowEmptyColor.Location = New System.Drawing.Point(234, 66)
        Me.chkAllowEmptyColor.Name = "chkAllowEmptyColor"
        Me.chkAllowEmptyColor.Size = New System.Drawing.Size(144, 18)
        Me.chkAllowEmptyColor.TabIndex = 11
        Me.chkAllowEmptyColor.Text = "Autoriser les couleurs vides"
        Me.ToolTip1.SetToolTip(Me.chkAllowEmptyColor, "Cocher cette case si vous avez des lignes contenant une couleur vide." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "La valeur de la c" & _
                "ouleur par défaut sera alors utilisée.")
        Me.chkAllowEmptyColor.UseVisualStyleBackColor = True
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(8, 120)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(52, 13)
        Me.Label24.TabIndex = 20
        Me.Label24.Text = "Longueur"
        '
        'tbLongPos
        '
        Me.tbLongPos.DataBindings.Add(New System.Windows.Forms.Binding("Value", My.MySettings.Default, "LongPos", True))
        Me.tbLongPos.DataType = GetType(Short)
        Me.tbLongPos.DateTimeInput = False
        Me.tbLongPos.FormatType = CType(10, C1.Win.C1Input.FormatTypeEnum)
        Me.tbLongPos.Location = New System.Drawing.Point(92, 117)
        Me.tbLongPos.MaxLength = 3
        Me.tbLongPos.Name = "tbLongPos"
        Me.tbLongPos.NumericInputKeys = CType(0, C1.Win.C1Input.NumericInputKeyFlags)
        Me.tbLongPos.Size = New System.Drawing.Size(65, 20)
        Me.tbLongPos.TabIndex = 21
        Me.tbLongPos.Tag = Nothing
        '
        'chkNoLong
        '
        Me.chkNoLong.AutoSize = True
        Me.chkNoLong.Checked = My.MySettings.Default.NoLong
        Me.chkNoLong.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkNoLong.DataBindings.Add(New System.Windows.Forms.Binding("Checked", My.MySettings.Default, "NoLong", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.chkNoLong.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkNoLong.Location = New System.Drawing.Point(173, 118)
        Me.chkNoLong.Name = "chkNoLong"
        Me.chkNoLong.Size = New System.Drawing.Size(65, 18)
        Me.chkNoLong.TabIndex = 22
        Me.chkNoLong.Text = "Absent"
        Me.ToolTip1.SetToolTip(Me.chkNoLong, "Cocher cette case si le fichier d'import ne contient pas de longueurs.")
        Me.chkNoLong.UseVisualStyleBackColor = True
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(8, 172)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(61, 13)
        Me.Label23.TabIndex = 27
        Me.Label23.Text = "P.A. moyen"
        '
        'tbPAMPos
        '
        Me.tbPAMPos.DataBindings.Add(New System.Windows.Forms.Binding("Value", My.MySettings.Default, "PAMPos", True))
        Me.tbPAMPos.DataType = GetType(Short)
        Me.tbPAMPos.DateTimeInput = False
        Me.tbPAMPos.FormatType = CType(10, C1.Win.C1Input.FormatTypeEnum)
        Me.tbPAMPos.Location = New System.Drawing.Point(92, 169)
        Me.tbPAMPos.MaxLength = 3
        Me.tbPAMPos.Name = "tbPAMPos"
        Me.tbPAMPos.NumericInputKeys = CType(0, C1.Win.C1Input.NumericInputKeyFlags)
        Me.tbPAMPos.Size = New System.Drawing.Size(65, 20)
        Me.tbPAMPos.TabIndex = 28
        Me.tbPAMPos.Tag = Nothing
        '
        'gbCalculPV
        '
        Me.gbCalculPV.Controls.Add(Me.Label21)
        Me.gbCalculPV.Controls.Add(Me.chkAutoPV)
        Me.gbCalculPV.Controls.Add(Me.tbMarge)
        Me.gbCalculPV.Controls.Add(Me.UcArrondi1)
        Me.gbCalculPV.Location = New System.Drawing.Point(224, 220)
        Me.gbCalculPV.Name = "gbCalculPV"
        Me.gbCalculPV.Size = New System.Drawing.Size(408, 71)
        Me.gbCalculPV.TabIndex = 35
        Me.gbCalculPV.TabStop = False
        Me.gbCalculPV.Text = "Calcul du prix de vente"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(178, 22)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(40, 13)
        Me.Label21.TabIndex = 1
        Me.Label21.Text = "Marge:"
        '
        'chkAutoPV
        '
        Me.chkAutoPV.Checked = My.MySettings.Default.AutoPV
        Me.chkAutoPV.DataBindings.Add(New System.Windows.Forms.Binding("Checked", My.MySettings.Default, "AutoPV", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.chkAutoPV.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkAutoPV.Location = New System.Drawing.Point(6, 20)
        Me.chkAutoPV.Name = "chkAutoPV"
        Me.chkAutoPV.Size = New System.Drawing.Size(146, 18)
        Me.chkAutoPV.TabIndex = 0
        Me.chkAutoPV.Text = "Calcul automatique du P.V."
        Me.ToolTip1.SetToolTip(Me.chkAutoPV, "Cocher cette case pour que le prix de vente soit calculé automatiquement en fonct" & _
                "ion du prix d'achat." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Vous devrez alors entrer une marge et les informat" & _
                "ions d'arrondi")
        Me.chkAutoPV.UseVisualStyleBackColor = True
        '
        'tbMarge
        '
        Me.tbMarge.CustomFormat = "#,##0.00"
        Me.tbMarge.DataBindings.Add(New System.Windows.Forms.Binding("Value", My.MySettings.Default, "MargePA", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.tbMarge.FormatType = C1.Win.C1Input.FormatTypeEnum.CustomFormat
        Me.tbMarge.Location = New System.Drawing.Point(227, 19)
        Me.tbMarge.Name = "tbMarge"
        Me.tbMarge.Size = New System.Drawing.Size(88, 20)
        Me.tbMarge.TabIndex = 2
        Me.tbMarge.Tag = Nothing
        Me.tbMarge.VisibleButtons = CType(0, C1.Win.C1Input.DropDownControlButtonFlags)
        '
        'UcArrondi1
        '
        Me.UcArrondi1.Location = New System.Drawing.Point(6, 45)
        Me.UcArrondi1.Name = "UcArrondi1"
        Me.UcArrondi1.sens = ImportProduit.ucArrondi.SensArrondi.Proche
        Me.UcArrondi1.Size = New System.Drawing.Size(392, 22)
        Me.UcArrondi1.TabIndex = 3
        Me.UcArrondi1.type = ImportProduit.ucArrondi.TypeArrondi.None
        Me.UcArrondi1.unite = 0
        '
        'tbTailDef
        '
        Me.tbTailDef.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "DefTail", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.tbTailDef.Location = New System.Drawing.Point(492, 91)
        Me.tbTailDef.MaxLength = 10
        Me.tbTailDef.Name = "tbTailDef"
        Me.tbTailDef.Size = New System.Drawing.Size(150, 20)
        Me.tbTailDef.TabIndex = 19
        Me.tbTailDef.Text = My.MySettings.Default.DefTail
        Me.ToolTip1.SetToolTip(Me.tbTailDef, "Entrez le nom de la taille par défaut à associer à chaque article")
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(8, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(67, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Code interne"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(8, 94)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(32, 13)
        Me.Label8.TabIndex = 14
        Me.Label8.Text = "Taille"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(395, 68)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(91, 13)
        Me.Label19.TabIndex = 12
        Me.Label19.Text = "Valeur par défaut:"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(395, 94)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(91, 13)
        Me.Label20.TabIndex = 18
        Me.Label20.Text = "Valeur par défaut:"
        '
        'tbTailPos
        '
        Me.tbTailPos.DataBindings.Add(New System.Windows.Forms.Binding("Value", My.MySettings.Default, "TaillePos", True))
        Me.tbTailPos.DataType = GetType(Short)
        Me.tbTailPos.DateTimeInput = False
        Me.tbTailPos.FormatType = CType(10, C1.Win.C1Input.FormatTypeEnum)
        Me.tbTailPos.Location = New System.Drawing.Point(92, 91)
        Me.tbTailPos.MaxLength = 3
        Me.tbTailPos.Name = "tbTailPos"
        Me.tbTailPos.NumericInputKeys = CType(0, C1.Win.C1Input.NumericInputKeyFlags)
        Me.tbTailPos.Size = New System.Drawing.Size(65, 20)
        Me.tbTailPos.TabIndex = 15
        Me.tbTailPos.Tag = Nothing
        '
        'tbEANPos
        '
        Me.tbEANPos.DataBindings.Add(New System.Windows.Forms.Binding("Value", My.MySettings.Default, "EANPos", True))
        Me.tbEANPos.DataType = GetType(Short)
        Me.tbEANPos.DateTimeInput = False
        Me.tbEANPos.FormatType = CType(10, C1.Win.C1Input.FormatTypeEnum)
        Me.tbEANPos.Location = New System.Drawing.Point(92, 39)
        Me.tbEANPos.MaxLength = 3
        Me.tbEANPos.Name = "tbEANPos"
        Me.tbEANPos.NumericInputKeys = CType(0, C1.Win.C1Input.NumericInputKeyFlags)
        Me.tbEANPos.Size = New System.Drawing.Size(65, 20)
        Me.tbEANPos.TabIndex = 4
        Me.tbEANPos.Tag = Nothing
        '
        'tbCoulDef
        '
        Me.tbCoulDef.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "DefCoul", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.tbCoulDef.Location = New System.Drawing.Point(492, 65)
        Me.tbCoulDef.MaxLength = 15
        Me.tbCoulDef.Name = "tbCoulDef"
        Me.tbCoulDef.Size = New System.Drawing.Size(150, 20)
        Me.tbCoulDef.TabIndex = 13
        Me.tbCoulDef.Text = My.MySettings.Default.DefCoul
        Me.ToolTip1.SetToolTip(Me.tbCoulDef, "Entrez le nom de la couleur par défaut à associer à chaque article")
        '
        'chkNoTail
        '
        Me.chkNoTail.AutoSize = True
        Me.chkNoTail.Checked = My.MySettings.Default.NoTaille
        Me.chkNoTail.DataBindings.Add(New System.Windows.Forms.Binding("Checked", My.MySettings.Default, "NoTaille", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.chkNoTail.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkNoTail.Location = New System.Drawing.Point(173, 92)
        Me.chkNoTail.Name = "chkNoTail"
        Me.chkNoTail.Size = New System.Drawing.Size(65, 18)
        Me.chkNoTail.TabIndex = 16
        Me.chkNoTail.Text = "Absent"
        Me.ToolTip1.SetToolTip(Me.chkNoTail, "Cocher cette case si le fichier d'import ne contient pas de tailles." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Vous devrez alors" & _
                " entrer une taille par défaut.")
        Me.chkNoTail.UseVisualStyleBackColor = True
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(8, 146)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(62, 13)
        Me.Label17.TabIndex = 23
        Me.Label17.Text = "Prix d'achat"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(8, 42)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(57, 13)
        Me.Label16.TabIndex = 3
        Me.Label16.Text = "Code EAN"
        '
        'chkNoEAN
        '
        Me.chkNoEAN.AutoSize = True
        Me.chkNoEAN.Checked = My.MySettings.Default.NoEAN
        Me.chkNoEAN.DataBindings.Add(New System.Windows.Forms.Binding("Checked", My.MySettings.Default, "NoEAN", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.chkNoEAN.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkNoEAN.Location = New System.Drawing.Point(173, 40)
        Me.chkNoEAN.Name = "chkNoEAN"
        Me.chkNoEAN.Size = New System.Drawing.Size(65, 18)
        Me.chkNoEAN.TabIndex = 5
        Me.chkNoEAN.Text = "Absent"
        Me.ToolTip1.SetToolTip(Me.chkNoEAN, "Cocher cette case si le fichier d'import ne contient pas de code EAN.")
        Me.chkNoEAN.UseVisualStyleBackColor = True
        '
        'chkNoArtCode
        '
        Me.chkNoArtCode.AutoSize = True
        Me.chkNoArtCode.Checked = My.MySettings.Default.NoArtCode
        Me.chkNoArtCode.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkNoArtCode.DataBindings.Add(New System.Windows.Forms.Binding("Checked", My.MySettings.Default, "NoArtCode", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.chkNoArtCode.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkNoArtCode.Location = New System.Drawing.Point(173, 16)
        Me.chkNoArtCode.Name = "chkNoArtCode"
        Me.chkNoArtCode.Size = New System.Drawing.Size(65, 18)
        Me.chkNoArtCode.TabIndex = 2
        Me.chkNoArtCode.Text = "Absent"
        Me.ToolTip1.SetToolTip(Me.chkNoArtCode, "Cocher cette case si le fichier d'import ne contient pas de codes d'identificatio" & _
                "n des produits." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Un code interne Syvoza sera alors créé.")
        Me.chkNoArtCode.UseVisualStyleBackColor = True
        '
        'tbPAPos
        '
        Me.tbPAPos.DataBindings.Add(New System.Windows.Forms.Binding("Value", My.MySettings.Default, "PAPos", True))
        Me.tbPAPos.DataType = GetType(Short)
        Me.tbPAPos.DateTimeInput = False
        Me.tbPAPos.FormatType = CType(10, C1.Win.C1Input.FormatTypeEnum)
        Me.tbPAPos.Location = New System.Drawing.Point(92, 143)
        Me.tbPAPos.MaxLength = 3
        Me.tbPAPos.Name = "tbPAPos"
        Me.tbPAPos.NumericInputKeys = CType(0, C1.Win.C1Input.NumericInputKeyFlags)
        Me.tbPAPos.Size = New System.Drawing.Size(65, 20)
        Me.tbPAPos.TabIndex = 24
        Me.tbPAPos.Tag = Nothing
        '
        'chkNoPV
        '
        Me.chkNoPV.AutoSize = True
        Me.chkNoPV.Checked = My.MySettings.Default.NoPV
        Me.chkNoPV.DataBindings.Add(New System.Windows.Forms.Binding("Checked", My.MySettings.Default, "NoPV", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.chkNoPV.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkNoPV.Location = New System.Drawing.Point(173, 196)
        Me.chkNoPV.Name = "chkNoPV"
        Me.chkNoPV.Size = New System.Drawing.Size(65, 18)
        Me.chkNoPV.TabIndex = 33
        Me.chkNoPV.Text = "Absent"
        Me.ToolTip1.SetToolTip(Me.chkNoPV, "Cocher cette case si le fichier d'import ne contient pas de prix de vente.")
        Me.chkNoPV.UseVisualStyleBackColor = True
        '
        'tbCoulPos
        '
        Me.tbCoulPos.DataBindings.Add(New System.Windows.Forms.Binding("Value", My.MySettings.Default, "CouleurPos", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.tbCoulPos.DataType = GetType(Short)
        Me.tbCoulPos.DateTimeInput = False
        Me.tbCoulPos.FormatType = CType(10, C1.Win.C1Input.FormatTypeEnum)
        Me.tbCoulPos.Location = New System.Drawing.Point(92, 65)
        Me.tbCoulPos.MaxLength = 3
        Me.tbCoulPos.Name = "tbCoulPos"
        Me.tbCoulPos.NumericInputKeys = CType(0, C1.Win.C1Input.NumericInputKeyFlags)
        Me.tbCoulPos.Size = New System.Drawing.Size(65, 20)
        Me.tbCoulPos.TabIndex = 9
        Me.tbCoulPos.Tag = Nothing
        '
        'tbArtPos
        '
        Me.tbArtPos.DataBindings.Add(New System.Windows.Forms.Binding("Value", My.MySettings.Default, "ArticlePos", True))
        Me.tbArtPos.DataType = GetType(Short)
        Me.tbArtPos.DateTimeInput = False
        Me.tbArtPos.FormatType = CType(10, C1.Win.C1Input.FormatTypeEnum)
        Me.tbArtPos.Location = New System.Drawing.Point(92, 13)
        Me.tbArtPos.MaxLength = 3
        Me.tbArtPos.Name = "tbArtPos"
        Me.tbArtPos.NumericInputKeys = CType(0, C1.Win.C1Input.NumericInputKeyFlags)
        Me.tbArtPos.Size = New System.Drawing.Size(65, 20)
        Me.tbArtPos.TabIndex = 1
        Me.tbArtPos.Tag = Nothing
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(8, 198)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(69, 13)
        Me.Label18.TabIndex = 31
        Me.Label18.Text = "Prix de vente"
        '
        'chkNoPA
        '
        Me.chkNoPA.AutoSize = True
        Me.chkNoPA.Checked = My.MySettings.Default.NoPA
        Me.chkNoPA.DataBindings.Add(New System.Windows.Forms.Binding("Checked", My.MySettings.Default, "NoPA", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.chkNoPA.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkNoPA.Location = New System.Drawing.Point(173, 144)
        Me.chkNoPA.Name = "chkNoPA"
        Me.chkNoPA.Size = New System.Drawing.Size(65, 18)
        Me.chkNoPA.TabIndex = 25
        Me.chkNoPA.Text = "Absent"
        Me.ToolTip1.SetToolTip(Me.chkNoPA, "Cocher cette case si le fichier d'import ne contient pas de prix d'achat.")
        Me.chkNoPA.UseVisualStyleBackColor = True
        '
        'chkNoCoul
        '
        Me.chkNoCoul.AutoSize = True
        Me.chkNoCoul.Checked = My.MySettings.Default.NoCoul
        Me.chkNoCoul.DataBindings.Add(New System.Windows.Forms.Binding("Checked", My.MySettings.Default, "NoCoul", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.chkNoCoul.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkNoCoul.Location = New System.Drawing.Point(173, 66)
        Me.chkNoCoul.Name = "chkNoCoul"
        Me.chkNoCoul.Size = New System.Drawing.Size(65, 18)
        Me.chkNoCoul.TabIndex = 10
        Me.chkNoCoul.Text = "Absent"
        Me.ToolTip1.SetToolTip(Me.chkNoCoul, "Cocher cette case si le fichier d'import ne contient pas de couleurs." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Vous devrez alors e" & _
                "ntrer une couleur par défaut.")
        Me.chkNoCoul.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(8, 68)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(43, 13)
        Me.Label7.TabIndex = 8
        Me.Label7.Text = "Couleur"
        '
        'tbPVPos
        '
        Me.tbPVPos.DataBindings.Add(New System.Windows.Forms.Binding("Value", My.MySettings.Default, "PVPos", True))
        Me.tbPVPos.DataType = GetType(Short)
        Me.tbPVPos.DateTimeInput = False
        Me.tbPVPos.FormatType = CType(10, C1.Win.C1Input.FormatTypeEnum)
        Me.tbPVPos.Location = New System.Drawing.Point(92, 195)
        Me.tbPVPos.MaxLength = 3
        Me.tbPVPos.Name = "tbPVPos"
        Me.tbPVPos.NumericInputKeys = CType(0, C1.Win.C1Input.NumericInputKeyFlags)
        Me.tbPVPos.Size = New System.Drawing.Size(65, 20)
        Me.tbPVPos.TabIndex = 32
        Me.tbPVPos.Tag = Nothing
        '
        'chkNoPAM
        '
        Me.chkNoPAM.AutoSize = True
        Me.chkNoPAM.Checked = My.MySettings.Default.NoPAM
        Me.chkNoPAM.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkNoPAM.DataBindings.Add(New System.Windows.Forms.Binding("Checked", My.MySettings.Default, "NoPAM", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.chkNoPAM.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkNoPAM.Location = New System.Drawing.Point(173, 170)
        Me.chkNoPAM.Name = "chkNoPAM"
        Me.chkNoPAM.Size = New System.Drawing.Size(65, 18)
        Me.chkNoPAM.TabIndex = 29
        Me.chkNoPAM.Text = "Absent"
        Me.ToolTip1.SetToolTip(Me.chkNoPAM, "Cocher cette case si le fichier d'import ne contient pas de prix d'achat moyen.")
        Me.chkNoPAM.UseVisualStyleBackColor = True
        '
        'gbModInfo
        '
        Me.gbModInfo.Controls.Add(Me.tbObsPos)
        Me.gbModInfo.Controls.Add(Me.chkNoObs)
        Me.gbModInfo.Controls.Add(Me.Label22)
        Me.gbModInfo.Controls.Add(Me.Label11)
        Me.gbModInfo.Controls.Add(Me.tbModelPos)
        Me.gbModInfo.Controls.Add(Me.tbCritSep)
        Me.gbModInfo.Controls.Add(Me.Label10)
        Me.gbModInfo.Controls.Add(Me.Label15)
        Me.gbModInfo.Controls.Add(Me.tbCritPos)
        Me.gbModInfo.Controls.Add(Me.tbCatPos)
        Me.gbModInfo.Controls.Add(Me.tbFournPos)
        Me.gbModInfo.Controls.Add(Me.chkNoFourn)
        Me.gbModInfo.Controls.Add(Me.tbSCatPos)
        Me.gbModInfo.Controls.Add(Me.Label4)
        Me.gbModInfo.Controls.Add(Me.tbFournDef)
        Me.gbModInfo.Controls.Add(Me.Label9)
        Me.gbModInfo.Controls.Add(Me.Label3)
        Me.gbModInfo.Controls.Add(Me.chkNoSCat)
        Me.gbModInfo.Controls.Add(Me.chkNoCrit)
        Me.gbModInfo.Controls.Add(Me.tbScatDef)
        Me.gbModInfo.Controls.Add(Me.Label6)
        Me.gbModInfo.Controls.Add(Me.Label5)
        Me.gbModInfo.Location = New System.Drawing.Point(9, 19)
        Me.gbModInfo.Name = "gbModInfo"
        Me.gbModInfo.Size = New System.Drawing.Size(461, 174)
        Me.gbModInfo.TabIndex = 0
        Me.gbModInfo.TabStop = False
        Me.gbModInfo.Text = "Données du modèle"
        '
        'tbObsPos
        '
        Me.tbObsPos.DataBindings.Add(New System.Windows.Forms.Binding("Value", My.MySettings.Default, "ObsPos", True))
        Me.tbObsPos.DataType = GetType(Short)
        Me.tbObsPos.DateTimeInput = False
        Me.tbObsPos.FormatType = CType(10, C1.Win.C1Input.FormatTypeEnum)
        Me.tbObsPos.Location = New System.Drawing.Point(90, 151)
        Me.tbObsPos.MaxLength = 3
        Me.tbObsPos.Name = "tbObsPos"
        Me.tbObsPos.NumericInputKeys = CType(0, C1.Win.C1Input.NumericInputKeyFlags)
        Me.tbObsPos.Size = New System.Drawing.Size(65, 20)
        Me.tbObsPos.TabIndex = 20
        Me.tbObsPos.Tag = Nothing
        '
        'chkNoObs
        '
        Me.chkNoObs.AutoSize = True
        Me.chkNoObs.Checked = My.MySettings.Default.NoObs
        Me.chkNoObs.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkNoObs.DataBindings.Add(New System.Windows.Forms.Binding("Checked", My.MySettings.Default, "NoObs", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.chkNoObs.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkNoObs.Location = New System.Drawing.Point(171, 152)
        Me.chkNoObs.Name = "chkNoObs"
        Me.chkNoObs.Size = New System.Drawing.Size(65, 18)
        Me.chkNoObs.TabIndex = 21
        Me.chkNoObs.Text = "Absent"
        Me.ToolTip1.SetToolTip(Me.chkNoObs, "Cocher cette case si le fichier d'import ne contient pas d'observations de modèle" & _
                "." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        Me.chkNoObs.UseVisualStyleBackColor = True
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(6, 154)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(64, 13)
        Me.Label22.TabIndex = 19
        Me.Label22.Text = "Observation"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(229, 102)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(91, 13)
        Me.Label11.TabIndex = 12
        Me.Label11.Text = "Valeur par défaut:"
        '
        'tbModelPos
        '
        Me.tbModelPos.DataBindings.Add(New System.Windows.Forms.Binding("Value", My.MySettings.Default, "ModelPos", True))
        Me.tbModelPos.DataType = GetType(Short)
        Me.tbModelPos.DateTimeInput = False
        Me.tbModelPos.FormatType = CType(10, C1.Win.C1Input.FormatTypeEnum)
        Me.tbModelPos.Location = New System.Drawing.Point(90, 21)
        Me.tbModelPos.MaxLength = 3
        Me.tbModelPos.Name = "tbModelPos"
        Me.tbModelPos.NumericInputKeys = CType(0, C1.Win.C1Input.NumericInputKeyFlags)
        Me.tbModelPos.Size = New System.Drawing.Size(65, 20)
        Me.tbModelPos.TabIndex = 1
        Me.tbModelPos.Tag = Nothing
        '
        'tbCritSep
        '
        Me.tbCritSep.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "CritSeparator", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.tbCritSep.Location = New System.Drawing.Point(326, 125)
        Me.tbCritSep.MaxLength = 1
        Me.tbCritSep.Name = "tbCritSep"
        Me.tbCritSep.Size = New System.Drawing.Size(29, 20)
        Me.tbCritSep.TabIndex = 18
        Me.tbCritSep.Text = My.MySettings.Default.CritSeparator
        Me.ToolTip1.SetToolTip(Me.tbCritSep, "Entrez le caractère de séparation des critères")
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(229, 76)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(91, 13)
        Me.Label10.TabIndex = 7
        Me.Label10.Text = "Valeur par défaut:"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(229, 128)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(62, 13)
        Me.Label15.TabIndex = 17
        Me.Label15.Text = "Séparateur:"
        '
        'tbCritPos
        '
        Me.tbCritPos.DataBindings.Add(New System.Windows.Forms.Binding("Value", My.MySettings.Default, "CritPos", True))
        Me.tbCritPos.DataType = GetType(Short)
        Me.tbCritPos.DateTimeInput = False
        Me.tbCritPos.FormatType = CType(10, C1.Win.C1Input.FormatTypeEnum)
        Me.tbCritPos.Location = New System.Drawing.Point(90, 125)
        Me.tbCritPos.MaxLength = 3
        Me.tbCritPos.Name = "tbCritPos"
        Me.tbCritPos.NumericInputKeys = CType(0, C1.Win.C1Input.NumericInputKeyFlags)
        Me.tbCritPos.Size = New System.Drawing.Size(65, 20)
        Me.tbCritPos.TabIndex = 15
        Me.tbCritPos.Tag = Nothing
        '
        'tbCatPos
        '
        Me.tbCatPos.DataBindings.Add(New System.Windows.Forms.Binding("Value", My.MySettings.Default, "CategPos", True))
        Me.tbCatPos.DataType = GetType(Short)
        Me.tbCatPos.DateTimeInput = False
        Me.tbCatPos.FormatType = CType(10, C1.Win.C1Input.FormatTypeEnum)
        Me.tbCatPos.Location = New System.Drawing.Point(90, 47)
        Me.tbCatPos.MaxLength = 3
        Me.tbCatPos.Name = "tbCatPos"
        Me.tbCatPos.NumericInputKeys = CType(0, C1.Win.C1Input.NumericInputKeyFlags)
        Me.tbCatPos.Size = New System.Drawing.Size(65, 20)
        Me.tbCatPos.TabIndex = 3
        Me.tbCatPos.Tag = Nothing
        '
        'tbFournPos
        '
        Me.tbFournPos.DataBindings.Add(New System.Windows.Forms.Binding("Value", My.MySettings.Default, "FournPos", True))
        Me.tbFournPos.DataType = GetType(Short)
        Me.tbFournPos.DateTimeInput = False
        Me.tbFournPos.FormatType = CType(10, C1.Win.C1Input.FormatTypeEnum)
        Me.tbFournPos.Location = New System.Drawing.Point(90, 99)
        Me.tbFournPos.MaxLength = 3
        Me.tbFournPos.Name = "tbFournPos"
        Me.tbFournPos.NumericInputKeys = CType(0, C1.Win.C1Input.NumericInputKeyFlags)
        Me.tbFournPos.Size = New System.Drawing.Size(65, 20)
        Me.tbFournPos.TabIndex = 10
        Me.tbFournPos.Tag = Nothing
        '
        'chkNoFourn
        '
        Me.chkNoFourn.AutoSize = True
        Me.chkNoFourn.Checked = My.MySettings.Default.NoFourn
        Me.chkNoFourn.DataBindings.Add(New System.Windows.Forms.Binding("Checked", My.MySettings.Default, "NoFourn", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.chkNoFourn.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkNoFourn.Location = New System.Drawing.Point(171, 100)
        Me.chkNoFourn.Name = "chkNoFourn"
        Me.chkNoFourn.Size = New System.Drawing.Size(65, 18)
        Me.chkNoFourn.TabIndex = 11
        Me.chkNoFourn.Text = "Absent"
        Me.ToolTip1.SetToolTip(Me.chkNoFourn, "Cocher cette case si le fichier d'import ne contient pas de fournisseurs." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Vous devrez alors" & _
                " entrer un nom de fournisseur par défaut.")
        Me.chkNoFourn.UseVisualStyleBackColor = True
        '
        'tbSCatPos
        '
        Me.tbSCatPos.DataBindings.Add(New System.Windows.Forms.Binding("Value", My.MySettings.Default, "SousCategPos", True))
        Me.tbSCatPos.DataType = GetType(Short)
        Me.tbSCatPos.DateTimeInput = False
        Me.tbSCatPos.FormatType = CType(10, C1.Win.C1Input.FormatTypeEnum)
        Me.tbSCatPos.Location = New System.Drawing.Point(90, 73)
        Me.tbSCatPos.MaxLength = 3
        Me.tbSCatPos.Name = "tbSCatPos"
        Me.tbSCatPos.NumericInputKeys = CType(0, C1.Win.C1Input.NumericInputKeyFlags)
        Me.tbSCatPos.Size = New System.Drawing.Size(65, 20)
        Me.tbSCatPos.TabIndex = 5
        Me.tbSCatPos.Tag = Nothing
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 102)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(61, 13)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "Fournisseur"
        '
        'tbFournDef
        '
        Me.tbFournDef.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "DefFourn", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.tbFournDef.Location = New System.Drawing.Point(326, 99)
        Me.tbFournDef.Name = "tbFournDef"
        Me.tbFournDef.Size = New System.Drawing.Size(126, 20)
        Me.tbFournDef.TabIndex = 13
        Me.tbFournDef.Text = My.MySettings.Default.DefFourn
        Me.ToolTip1.SetToolTip(Me.tbFournDef, "Entrez le nom du fournisseur unique.")
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(6, 128)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(42, 13)
        Me.Label9.TabIndex = 14
        Me.Label9.Text = "Critères"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 24)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(42, 13)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Modèle"
        '
        'chkNoSCat
        '
        Me.chkNoSCat.AutoSize = True
        Me.chkNoSCat.Checked = My.MySettings.Default.NoSCat
        Me.chkNoSCat.DataBindings.Add(New System.Windows.Forms.Binding("Checked", My.MySettings.Default, "NoSCat", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.chkNoSCat.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkNoSCat.Location = New System.Drawing.Point(171, 74)
        Me.chkNoSCat.Name = "chkNoSCat"
        Me.chkNoSCat.Size = New System.Drawing.Size(65, 18)
        Me.chkNoSCat.TabIndex = 6
        Me.chkNoSCat.Text = "Absent"
        Me.ToolTip1.SetToolTip(Me.chkNoSCat, "Cocher cette case si le fichier d'import ne contient pas de sous catégories." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Vous devrez alor" & _
                "s entrer une sous catégorie par défaut.")
        Me.chkNoSCat.UseVisualStyleBackColor = True
        '
        'chkNoCrit
        '
        Me.chkNoCrit.AutoSize = True
        Me.chkNoCrit.Checked = My.MySettings.Default.NoCrit
        Me.chkNoCrit.DataBindings.Add(New System.Windows.Forms.Binding("Checked", My.MySettings.Default, "NoCrit", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.chkNoCrit.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkNoCrit.Location = New System.Drawing.Point(171, 126)
        Me.chkNoCrit.Name = "chkNoCrit"
        Me.chkNoCrit.Size = New System.Drawing.Size(65, 18)
        Me.chkNoCrit.TabIndex = 16
        Me.chkNoCrit.Text = "Absent"
        Me.ToolTip1.SetToolTip(Me.chkNoCrit, "Cocher cette case si le fichier d'import ne contient pas de critères.")
        Me.chkNoCrit.UseVisualStyleBackColor = True
        '
        'tbScatDef
        '
        Me.tbScatDef.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "DefSCat", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.tbScatDef.Location = New System.Drawing.Point(326, 73)
        Me.tbScatDef.Name = "tbScatDef"
        Me.tbScatDef.Size = New System.Drawing.Size(126, 20)
        Me.tbScatDef.TabIndex = 8
        Me.tbScatDef.Text = My.MySettings.Default.DefSCat
        Me.ToolTip1.SetToolTip(Me.tbScatDef, "Entrez le nom de la sous catégorie que sera créée pour chaque catégorie")
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(6, 76)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(78, 13)
        Me.Label6.TabIndex = 4
        Me.Label6.Text = "Sous catégorie"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(6, 50)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(52, 13)
        Me.Label5.TabIndex = 2
        Me.Label5.Text = "Catégorie"
        '
        'gbOptions
        '
        Me.gbOptions.Controls.Add(Me.tbDecimalSep)
        Me.gbOptions.Controls.Add(Me.Label26)
        Me.gbOptions.Controls.Add(Me.chkAllowSkipPos)
        Me.gbOptions.Controls.Add(Me.chkNoArt)
        Me.gbOptions.Controls.Add(Me.chkCutToMaxLength)
        Me.gbOptions.Controls.Add(Me.tbItemSep)
        Me.gbOptions.Controls.Add(Me.Label13)
        Me.gbOptions.Controls.Add(Me.chkConvertUpper)
        Me.gbOptions.Location = New System.Drawing.Point(309, 32)
        Me.gbOptions.Name = "gbOptions"
        Me.gbOptions.Size = New System.Drawing.Size(375, 88)
        Me.gbOptions.TabIndex = 4
        Me.gbOptions.TabStop = False
        Me.gbOptions.Text = "Options"
        '
        'tbDecimalSep
        '
        Me.tbDecimalSep.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "decimalSeparator", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.tbDecimalSep.Location = New System.Drawing.Point(310, 13)
        Me.tbDecimalSep.MaxLength = 1
        Me.tbDecimalSep.Name = "tbDecimalSep"
        Me.tbDecimalSep.Size = New System.Drawing.Size(29, 20)
        Me.tbDecimalSep.TabIndex = 3
        Me.tbDecimalSep.Text = My.MySettings.Default.decimalSeparator
        Me.ToolTip1.SetToolTip(Me.tbDecimalSep, "Charactère de séparation des nombres décimaux utilisé dans le fichier ")
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(176, 16)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(127, 13)
        Me.Label26.TabIndex = 2
        Me.Label26.Text = "Séparateur de décimales:"
        '
        'chkAllowSkipPos
        '
        Me.chkAllowSkipPos.AutoSize = True
        Me.chkAllowSkipPos.Checked = My.MySettings.Default.AllowSkipPos
        Me.chkAllowSkipPos.DataBindings.Add(New System.Windows.Forms.Binding("Checked", My.MySettings.Default, "AllowSkipPos", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.chkAllowSkipPos.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkAllowSkipPos.Location = New System.Drawing.Point(189, 64)
        Me.chkAllowSkipPos.Name = "chkAllowSkipPos"
        Me.chkAllowSkipPos.Size = New System.Drawing.Size(176, 18)
        Me.chkAllowSkipPos.TabIndex = 7
        Me.chkAllowSkipPos.Text = "Autoriser les sauts de positions"
        Me.ToolTip1.SetToolTip(Me.chkAllowSkipPos, "Cocher cette case si certaines données du fichier d'entrée ne sont pas utilisées." & _
                "")
        Me.chkAllowSkipPos.UseVisualStyleBackColor = True
        '
        'chkNoArt
        '
        Me.chkNoArt.AutoSize = True
        Me.chkNoArt.Checked = My.MySettings.Default.NoArt
        Me.chkNoArt.DataBindings.Add(New System.Windows.Forms.Binding("Checked", My.MySettings.Default, "NoArt", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.chkNoArt.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkNoArt.Location = New System.Drawing.Point(6, 64)
        Me.chkNoArt.Name = "chkNoArt"
        Me.chkNoArt.Size = New System.Drawing.Size(137, 18)
        Me.chkNoArt.TabIndex = 6
        Me.chkNoArt.Text = "Ne pas créer d'articles"
        Me.ToolTip1.SetToolTip(Me.chkNoArt, "Cocher cette case si le fichier ne contient aucune information d'article. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Seuls les modèl" & _
                "es seront importés.")
        Me.chkNoArt.UseVisualStyleBackColor = True
        '
        'chkCutToMaxLength
        '
        Me.chkCutToMaxLength.AutoSize = True
        Me.chkCutToMaxLength.Checked = My.MySettings.Default.IgnoreMax
        Me.chkCutToMaxLength.DataBindings.Add(New System.Windows.Forms.Binding("Checked", My.MySettings.Default, "IgnoreMax", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.chkCutToMaxLength.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkCutToMaxLength.Location = New System.Drawing.Point(6, 39)
        Me.chkCutToMaxLength.Name = "chkCutToMaxLength"
        Me.chkCutToMaxLength.Size = New System.Drawing.Size(183, 18)
        Me.chkCutToMaxLength.TabIndex = 4
        Me.chkCutToMaxLength.Text = "Couper les éléments trop grands"
        Me.ToolTip1.SetToolTip(Me.chkCutToMaxLength, resources.GetString("chkCutToMaxLength.ToolTip"))
        Me.chkCutToMaxLength.UseVisualStyleBackColor = True
        '
        'tbItemSep
        '
        Me.tbItemSep.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "ItemSeparator", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.tbItemSep.Location = New System.Drawing.Point(135, 13)
        Me.tbItemSep.MaxLength = 1
        Me.tbItemSep.Name = "tbItemSep"
        Me.tbItemSep.Size = New System.Drawing.Size(29, 20)
        Me.tbItemSep.TabIndex = 1
        Me.tbItemSep.Text = My.MySettings.Default.ItemSeparator
        Me.ToolTip1.SetToolTip(Me.tbItemSep, "Charactère de séparation des données du fichier d'import")
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(6, 16)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(117, 13)
        Me.Label13.TabIndex = 0
        Me.Label13.Text = "Séparateur de champs:"
        '
        'chkConvertUpper
        '
        Me.chkConvertUpper.AutoSize = True
        Me.chkConvertUpper.Checked = My.MySettings.Default.ConvertToUpper
        Me.chkConvertUpper.DataBindings.Add(New System.Windows.Forms.Binding("Checked", My.MySettings.Default, "ConvertToUpper", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.chkConvertUpper.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkConvertUpper.Location = New System.Drawing.Point(189, 41)
        Me.chkConvertUpper.Name = "chkConvertUpper"
        Me.chkConvertUpper.Size = New System.Drawing.Size(155, 18)
        Me.chkConvertUpper.TabIndex = 5
        Me.chkConvertUpper.Text = "Conversion en majuscules"
        Me.ToolTip1.SetToolTip(Me.chkConvertUpper, "Cocher cette case pour tout convertir en majuscules")
        Me.chkConvertUpper.UseVisualStyleBackColor = True
        '
        'btStart
        '
        Me.btStart.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btStart.Location = New System.Drawing.Point(282, 637)
        Me.btStart.Name = "btStart"
        Me.btStart.Size = New System.Drawing.Size(127, 55)
        Me.btStart.TabIndex = 8
        Me.btStart.Text = "Démarrer l'importation"
        Me.btStart.UseVisualStyleBackColor = True
        '
        'btExit
        '
        Me.btExit.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btExit.Location = New System.Drawing.Point(609, 669)
        Me.btExit.Name = "btExit"
        Me.btExit.Size = New System.Drawing.Size(75, 23)
        Me.btExit.TabIndex = 9
        Me.btExit.Text = "Quitter"
        Me.btExit.UseVisualStyleBackColor = True
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(6, 42)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(93, 13)
        Me.Label12.TabIndex = 3
        Me.Label12.Text = "Base de données:"
        '
        'btTestDB
        '
        Me.btTestDB.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btTestDB.Location = New System.Drawing.Point(213, 25)
        Me.btTestDB.Name = "btTestDB"
        Me.btTestDB.Size = New System.Drawing.Size(75, 23)
        Me.btTestDB.TabIndex = 2
        Me.btTestDB.Text = "Vérifier ..."
        Me.btTestDB.UseVisualStyleBackColor = True
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(6, 16)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(47, 13)
        Me.Label14.TabIndex = 0
        Me.Label14.Text = "Serveur:"
        '
        'gbDB
        '
        Me.gbDB.Controls.Add(Me.Label14)
        Me.gbDB.Controls.Add(Me.tbServer)
        Me.gbDB.Controls.Add(Me.Label12)
        Me.gbDB.Controls.Add(Me.btTestDB)
        Me.gbDB.Controls.Add(Me.tbDataBase)
        Me.gbDB.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.gbDB.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbDB.Location = New System.Drawing.Point(12, 32)
        Me.gbDB.Name = "gbDB"
        Me.gbDB.Size = New System.Drawing.Size(291, 68)
        Me.gbDB.TabIndex = 3
        Me.gbDB.TabStop = False
        Me.gbDB.Text = "Base de données"
        '
        'tbServer
        '
        Me.tbServer.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "DBServer", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.tbServer.Location = New System.Drawing.Point(99, 13)
        Me.tbServer.Name = "tbServer"
        Me.tbServer.Size = New System.Drawing.Size(100, 20)
        Me.tbServer.TabIndex = 1
        Me.tbServer.Text = My.MySettings.Default.DBServer
        Me.ToolTip1.SetToolTip(Me.tbServer, "Nom ou adresse du serveur de données de Détail II")
        '
        'tbDataBase
        '
        Me.tbDataBase.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "DBName", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.tbDataBase.Location = New System.Drawing.Point(99, 39)
        Me.tbDataBase.Name = "tbDataBase"
        Me.tbDataBase.Size = New System.Drawing.Size(100, 20)
        Me.tbDataBase.TabIndex = 4
        Me.tbDataBase.Text = My.MySettings.Default.DBName
        Me.ToolTip1.SetToolTip(Me.tbDataBase, "Nom de la base de données de Détail II")
        '
        'DSPhase1
        '
        Me.DSPhase1.BindingContextCtrl = Me
        Me.DSPhase1.CaseSensitive = False
        Me.DSPhase1.DataLibrary = ""
        Me.DSPhase1.DataLibraryUrl = ""
        Me.DSPhase1.DataSetDef = "DS_FournCritTailCoul"
        Me.DSPhase1.FillOnRequest = False
        Me.DSPhase1.Locale = New System.Globalization.CultureInfo("fr-FR")
        Me.DSPhase1.Name = "DSPhase1"
        Me.DSPhase1.SchemaClassName = ""
        Me.DSPhase1.SchemaDef = Me.schemaDef
        '
        'schemaDef
        '
        Me.schemaDef.DataObjectsAssemblyFlags = CType(3, C1.Data.DataObjectsAssemblyFlags)
        Me.schemaDef.DummyImage = CType(resources.GetObject("schemaDef.DummyImage"), System.Drawing.Bitmap)
        Me.schemaDef.SerializedSchemaXML = Me.schemaDef.GetSchemaFromResources(resources, "schemaDef", Me)
        Me.schemaDef.SerializedDesignTimeOptionsXML = Me.schemaDef.GetDesignTimeOptionsFromResources(resources, "schemaDef", Me)
        '
        'DSPhase2
        '
        Me.DSPhase2.BindingContextCtrl = Me
        Me.DSPhase2.CaseSensitive = False
        Me.DSPhase2.DataLibrary = ""
        Me.DSPhase2.DataLibraryUrl = ""
        Me.DSPhase2.DataSetDef = "DS_CatGamGri"
        Me.DSPhase2.FillOnRequest = False
        Me.DSPhase2.Locale = New System.Globalization.CultureInfo("fr-FR")
        Me.DSPhase2.Name = "DSPhase2"
        Me.DSPhase2.SchemaClassName = ""
        Me.DSPhase2.SchemaDef = Me.schemaDef
        '
        'DSPhase3
        '
        Me.DSPhase3.BindingContextCtrl = Me
        Me.DSPhase3.CaseSensitive = False
        Me.DSPhase3.DataLibrary = ""
        Me.DSPhase3.DataLibraryUrl = ""
        Me.DSPhase3.DataSetDef = "DS_Mod"
        Me.DSPhase3.FillOnRequest = False
        Me.DSPhase3.Locale = New System.Globalization.CultureInfo("fr-FR")
        Me.DSPhase3.Name = "DSPhase3"
        Me.DSPhase3.SchemaClassName = ""
        Me.DSPhase3.SchemaDef = Me.schemaDef
        '
        'tbWorkingFile
        '
        Me.tbWorkingFile.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.tbWorkingFile.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.FileSystem
        Me.tbWorkingFile.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "CurrentFile", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.tbWorkingFile.Location = New System.Drawing.Point(102, 6)
        Me.tbWorkingFile.Name = "tbWorkingFile"
        Me.tbWorkingFile.Size = New System.Drawing.Size(297, 20)
        Me.tbWorkingFile.TabIndex = 1
        Me.tbWorkingFile.Text = My.MySettings.Default.CurrentFile
        Me.ToolTip1.SetToolTip(Me.tbWorkingFile, "Nom du fichier à importer")
        '
        'DSPhase4
        '
        Me.DSPhase4.BindingContextCtrl = Me
        Me.DSPhase4.CaseSensitive = False
        Me.DSPhase4.DataLibrary = ""
        Me.DSPhase4.DataLibraryUrl = ""
        Me.DSPhase4.DataSetDef = "DS_Art"
        Me.DSPhase4.EnforceConstraints = False
        Me.DSPhase4.FillOnRequest = False
        Me.DSPhase4.Locale = New System.Globalization.CultureInfo("fr-FR")
        Me.DSPhase4.Name = "DSPhase4"
        Me.DSPhase4.SchemaClassName = ""
        Me.DSPhase4.SchemaDef = Me.schemaDef
        '
        'btCheckAndSave
        '
        Me.btCheckAndSave.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btCheckAndSave.Location = New System.Drawing.Point(12, 640)
        Me.btCheckAndSave.Name = "btCheckAndSave"
        Me.btCheckAndSave.Size = New System.Drawing.Size(171, 23)
        Me.btCheckAndSave.TabIndex = 6
        Me.btCheckAndSave.Text = "Vérifier et sauver les paramètres"
        Me.btCheckAndSave.UseVisualStyleBackColor = True
        '
        'btHelp
        '
        Me.btHelp.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btHelp.Location = New System.Drawing.Point(12, 669)
        Me.btHelp.Name = "btHelp"
        Me.btHelp.Size = New System.Drawing.Size(75, 23)
        Me.btHelp.TabIndex = 7
        Me.btHelp.Text = "Aide"
        Me.btHelp.UseVisualStyleBackColor = True
        '
        'frmImport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Gainsboro
        Me.ClientSize = New System.Drawing.Size(690, 697)
        Me.Controls.Add(Me.btHelp)
        Me.Controls.Add(Me.btCheckAndSave)
        Me.Controls.Add(Me.btExit)
        Me.Controls.Add(Me.btStart)
        Me.Controls.Add(Me.gbDB)
        Me.Controls.Add(Me.gbOptions)
        Me.Controls.Add(Me.gbPos)
        Me.Controls.Add(Me.btBrowseFile)
        Me.Controls.Add(Me.tbWorkingFile)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Name = "frmImport"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Importation de données produits"
        Me.gbPos.ResumeLayout(False)
        Me.gbEANOpt.ResumeLayout(False)
        Me.gbArtInfo.ResumeLayout(False)
        Me.gbArtInfo.PerformLayout()
        CType(Me.tbEANPrefix, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbLongPos, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbPAMPos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbCalculPV.ResumeLayout(False)
        Me.gbCalculPV.PerformLayout()
        CType(Me.tbMarge, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbTailPos, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbEANPos, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbPAPos, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbCoulPos, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbArtPos, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbPVPos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbModInfo.ResumeLayout(False)
        Me.gbModInfo.PerformLayout()
        CType(Me.tbObsPos, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbModelPos, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbCritPos, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbCatPos, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbFournPos, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbSCatPos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbOptions.ResumeLayout(False)
        Me.gbOptions.PerformLayout()
        Me.gbDB.ResumeLayout(False)
        Me.gbDB.PerformLayout()
        CType(Me.DSPhase1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.schemaDef, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DSPhase2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DSPhase3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DSPhase4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
