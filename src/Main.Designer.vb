Partial Class Main
    Inherits System.Windows.Forms.Form

    'HINWEIS: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Main))
        Me.TB_Log = New System.Windows.Forms.TextBox()
        Me.BT_Exit = New System.Windows.Forms.Button()
        Me.TC_Main = New System.Windows.Forms.TabControl()
        Me.TP_Ausgabe = New System.Windows.Forms.TabPage()
        Me.CB_StarterOnlyPaid = New System.Windows.Forms.CheckBox()
        Me.CB_NoQTTR = New System.Windows.Forms.CheckBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TB_Turniername = New System.Windows.Forms.TextBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.RB_Starters_Sort_TTR = New System.Windows.Forms.RadioButton()
        Me.RB_Starters_Sort_Name = New System.Windows.Forms.RadioButton()
        Me.RB_Starters_Sort_Number = New System.Windows.Forms.RadioButton()
        Me.CB_StarterNoDoubles = New System.Windows.Forms.CheckBox()
        Me.CB_Zeitplan = New System.Windows.Forms.CheckBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.TB_max_Winners = New System.Windows.Forms.TextBox()
        Me.CB_Winners = New System.Windows.Forms.CheckBox()
        Me.CB_only_played_types = New System.Windows.Forms.CheckBox()
        Me.GB_TypeSort = New System.Windows.Forms.GroupBox()
        Me.RB_TypeSort_GroupSort = New System.Windows.Forms.RadioButton()
        Me.RB_TypeSort_Sort = New System.Windows.Forms.RadioButton()
        Me.RB_TypeSort_Nothing = New System.Windows.Forms.RadioButton()
        Me.CB_Starters = New System.Windows.Forms.CheckBox()
        Me.CB_Active_Tables = New System.Windows.Forms.CheckBox()
        Me.CB_Gruppendetails_Uhrzeit = New System.Windows.Forms.ComboBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.CB_Gruppenraster = New System.Windows.Forms.ComboBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.TP_DB = New System.Windows.Forms.TabPage()
        Me.BT_TestConnect = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TB_DB_Port = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TB_DB_Passwort = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TB_DB_Username = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TB_DB_Name = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TB_DB_Pfad = New System.Windows.Forms.TextBox()
        Me.TP_FTP = New System.Windows.Forms.TabPage()
        Me.BT_FTP_Del = New System.Windows.Forms.Button()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.CB_FTP_passiv = New System.Windows.Forms.CheckBox()
        Me.CB_FTP_accept_all = New System.Windows.Forms.CheckBox()
        Me.CB_FTP_Protokoll = New System.Windows.Forms.ComboBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.TB_FTP_Port = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.TB_FTP_SSH = New System.Windows.Forms.TextBox()
        Me.CB_man_Upload = New System.Windows.Forms.CheckBox()
        Me.L_FTP_Gesamtpfad = New System.Windows.Forms.Label()
        Me.BT_FTP_Test = New System.Windows.Forms.Button()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label_FTP_Login = New System.Windows.Forms.Label()
        Me.TB_FTP_Login = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TB_FTP_Remote = New System.Windows.Forms.TextBox()
        Me.TB_FTP_Passwort = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TB_FTP_Host = New System.Windows.Forms.TextBox()
        Me.TP_Settings = New System.Windows.Forms.TabPage()
        Me.BT_Import = New System.Windows.Forms.Button()
        Me.BT_Export = New System.Windows.Forms.Button()
        Me.BT_HTML = New System.Windows.Forms.Button()
        Me.BT_Startuppath = New System.Windows.Forms.Button()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.TB_NavTextDel = New System.Windows.Forms.TextBox()
        Me.GB_KlassenProReihe = New System.Windows.Forms.GroupBox()
        Me.CB_AnzKlassenProReihe = New System.Windows.Forms.ComboBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.RB_NavLageOben = New System.Windows.Forms.RadioButton()
        Me.RB_NavLageLinks = New System.Windows.Forms.RadioButton()
        Me.BT_CopyLayoutAgain = New System.Windows.Forms.Button()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.CB_VorlageLayout = New System.Windows.Forms.ComboBox()
        Me.GB_Autorun = New System.Windows.Forms.GroupBox()
        Me.RB_GnUpload = New System.Windows.Forms.RadioButton()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.RB_OnlyGenerate = New System.Windows.Forms.RadioButton()
        Me.CB_Intervall = New System.Windows.Forms.ComboBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.TP_Log = New System.Windows.Forms.TabPage()
        Me.TP_Info = New System.Windows.Forms.TabPage()
        Me.LabelProductName = New System.Windows.Forms.Label()
        Me.LabelVersion = New System.Windows.Forms.Label()
        Me.LabelCopyright = New System.Windows.Forms.Label()
        Me.TextBoxDescription = New System.Windows.Forms.TextBox()
        Me.BT_Generate = New System.Windows.Forms.Button()
        Me.BT_MUpload = New System.Windows.Forms.Button()
        Me.BT_Autorun = New System.Windows.Forms.Button()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.TS_ProgressBar = New System.Windows.Forms.ToolStripProgressBar()
        Me.TS_Label = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.BT_Reset = New System.Windows.Forms.Button()
        Me.TC_Main.SuspendLayout()
        Me.TP_Ausgabe.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GB_TypeSort.SuspendLayout()
        Me.TP_DB.SuspendLayout()
        Me.TP_FTP.SuspendLayout()
        Me.TP_Settings.SuspendLayout()
        Me.GB_KlassenProReihe.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GB_Autorun.SuspendLayout()
        Me.TP_Log.SuspendLayout()
        Me.TP_Info.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TB_Log
        '
        Me.TB_Log.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TB_Log.Location = New System.Drawing.Point(0, 0)
        Me.TB_Log.Multiline = True
        Me.TB_Log.Name = "TB_Log"
        Me.TB_Log.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TB_Log.Size = New System.Drawing.Size(401, 258)
        Me.TB_Log.TabIndex = 0
        '
        'BT_Exit
        '
        Me.BT_Exit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BT_Exit.Location = New System.Drawing.Point(350, 313)
        Me.BT_Exit.Name = "BT_Exit"
        Me.BT_Exit.Size = New System.Drawing.Size(75, 23)
        Me.BT_Exit.TabIndex = 1
        Me.BT_Exit.Text = "Beenden"
        Me.BT_Exit.UseVisualStyleBackColor = True
        '
        'TC_Main
        '
        Me.TC_Main.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TC_Main.Controls.Add(Me.TP_Ausgabe)
        Me.TC_Main.Controls.Add(Me.TP_DB)
        Me.TC_Main.Controls.Add(Me.TP_FTP)
        Me.TC_Main.Controls.Add(Me.TP_Settings)
        Me.TC_Main.Controls.Add(Me.TP_Log)
        Me.TC_Main.Controls.Add(Me.TP_Info)
        Me.TC_Main.Location = New System.Drawing.Point(16, 12)
        Me.TC_Main.Name = "TC_Main"
        Me.TC_Main.SelectedIndex = 0
        Me.TC_Main.Size = New System.Drawing.Size(409, 284)
        Me.TC_Main.TabIndex = 3
        '
        'TP_Ausgabe
        '
        Me.TP_Ausgabe.Controls.Add(Me.CB_StarterOnlyPaid)
        Me.TP_Ausgabe.Controls.Add(Me.CB_NoQTTR)
        Me.TP_Ausgabe.Controls.Add(Me.Label6)
        Me.TP_Ausgabe.Controls.Add(Me.TB_Turniername)
        Me.TP_Ausgabe.Controls.Add(Me.GroupBox2)
        Me.TP_Ausgabe.Controls.Add(Me.CB_StarterNoDoubles)
        Me.TP_Ausgabe.Controls.Add(Me.CB_Zeitplan)
        Me.TP_Ausgabe.Controls.Add(Me.Label16)
        Me.TP_Ausgabe.Controls.Add(Me.TB_max_Winners)
        Me.TP_Ausgabe.Controls.Add(Me.CB_Winners)
        Me.TP_Ausgabe.Controls.Add(Me.CB_only_played_types)
        Me.TP_Ausgabe.Controls.Add(Me.GB_TypeSort)
        Me.TP_Ausgabe.Controls.Add(Me.CB_Starters)
        Me.TP_Ausgabe.Controls.Add(Me.CB_Active_Tables)
        Me.TP_Ausgabe.Controls.Add(Me.CB_Gruppendetails_Uhrzeit)
        Me.TP_Ausgabe.Controls.Add(Me.Label13)
        Me.TP_Ausgabe.Controls.Add(Me.CB_Gruppenraster)
        Me.TP_Ausgabe.Controls.Add(Me.Label12)
        Me.TP_Ausgabe.Location = New System.Drawing.Point(4, 22)
        Me.TP_Ausgabe.Name = "TP_Ausgabe"
        Me.TP_Ausgabe.Padding = New System.Windows.Forms.Padding(3)
        Me.TP_Ausgabe.Size = New System.Drawing.Size(401, 258)
        Me.TP_Ausgabe.TabIndex = 5
        Me.TP_Ausgabe.Text = "Ausgabe"
        Me.TP_Ausgabe.UseVisualStyleBackColor = True
        '
        'CB_StarterOnlyPaid
        '
        Me.CB_StarterOnlyPaid.AutoSize = True
        Me.CB_StarterOnlyPaid.Location = New System.Drawing.Point(116, 224)
        Me.CB_StarterOnlyPaid.Name = "CB_StarterOnlyPaid"
        Me.CB_StarterOnlyPaid.Size = New System.Drawing.Size(100, 17)
        Me.CB_StarterOnlyPaid.TabIndex = 37
        Me.CB_StarterOnlyPaid.Text = "nur Anwesende"
        Me.ToolTip1.SetToolTip(Me.CB_StarterOnlyPaid, "Nur Spieler ausgeben, die den Status ""anwesend"" haben. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Empfeh" & _
                "lung: Nur am Turnierende aktivieren.")
        Me.CB_StarterOnlyPaid.UseVisualStyleBackColor = True
        '
        'CB_NoQTTR
        '
        Me.CB_NoQTTR.AutoSize = True
        Me.CB_NoQTTR.Location = New System.Drawing.Point(31, 224)
        Me.CB_NoQTTR.Name = "CB_NoQTTR"
        Me.CB_NoQTTR.Size = New System.Drawing.Size(83, 17)
        Me.CB_NoQTTR.TabIndex = 36
        Me.CB_NoQTTR.Text = "ohne QTTR"
        Me.ToolTip1.SetToolTip(Me.CB_NoQTTR, "QTTR Unterdrücken (z.B. DTTB Nachwuchsturniere)")
        Me.CB_NoQTTR.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(15, 19)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(101, 13)
        Me.Label6.TabIndex = 35
        Me.Label6.Text = "altern. Turniername:"
        Me.ToolTip1.SetToolTip(Me.Label6, "alternativer Turniername in der Überschrift" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Hat Vorrang vor allen anderen Eingab" & _
                "en (ALDERIX, ClickTT)")
        '
        'TB_Turniername
        '
        Me.TB_Turniername.Location = New System.Drawing.Point(116, 16)
        Me.TB_Turniername.Name = "TB_Turniername"
        Me.TB_Turniername.Size = New System.Drawing.Size(271, 20)
        Me.TB_Turniername.TabIndex = 34
        Me.ToolTip1.SetToolTip(Me.TB_Turniername, "alternativer Turniername")
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.RB_Starters_Sort_TTR)
        Me.GroupBox2.Controls.Add(Me.RB_Starters_Sort_Name)
        Me.GroupBox2.Controls.Add(Me.RB_Starters_Sort_Number)
        Me.GroupBox2.Location = New System.Drawing.Point(229, 153)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(158, 88)
        Me.GroupBox2.TabIndex = 25
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Teilnehmer sortieren"
        '
        'RB_Starters_Sort_TTR
        '
        Me.RB_Starters_Sort_TTR.AutoSize = True
        Me.RB_Starters_Sort_TTR.Location = New System.Drawing.Point(6, 65)
        Me.RB_Starters_Sort_TTR.Name = "RB_Starters_Sort_TTR"
        Me.RB_Starters_Sort_TTR.Size = New System.Drawing.Size(100, 17)
        Me.RB_Starters_Sort_TTR.TabIndex = 2
        Me.RB_Starters_Sort_TTR.Text = "nach TTR-Wert"
        Me.RB_Starters_Sort_TTR.UseVisualStyleBackColor = True
        '
        'RB_Starters_Sort_Name
        '
        Me.RB_Starters_Sort_Name.AutoSize = True
        Me.RB_Starters_Sort_Name.Location = New System.Drawing.Point(6, 42)
        Me.RB_Starters_Sort_Name.Name = "RB_Starters_Sort_Name"
        Me.RB_Starters_Sort_Name.Size = New System.Drawing.Size(80, 17)
        Me.RB_Starters_Sort_Name.TabIndex = 1
        Me.RB_Starters_Sort_Name.Text = "nach Name"
        Me.RB_Starters_Sort_Name.UseVisualStyleBackColor = True
        '
        'RB_Starters_Sort_Number
        '
        Me.RB_Starters_Sort_Number.AutoSize = True
        Me.RB_Starters_Sort_Number.Location = New System.Drawing.Point(6, 19)
        Me.RB_Starters_Sort_Number.Name = "RB_Starters_Sort_Number"
        Me.RB_Starters_Sort_Number.Size = New System.Drawing.Size(111, 17)
        Me.RB_Starters_Sort_Number.TabIndex = 0
        Me.RB_Starters_Sort_Number.Text = "nach Startnummer"
        Me.RB_Starters_Sort_Number.UseVisualStyleBackColor = True
        '
        'CB_StarterNoDoubles
        '
        Me.CB_StarterNoDoubles.AutoSize = True
        Me.CB_StarterNoDoubles.Location = New System.Drawing.Point(116, 201)
        Me.CB_StarterNoDoubles.Name = "CB_StarterNoDoubles"
        Me.CB_StarterNoDoubles.Size = New System.Drawing.Size(87, 17)
        Me.CB_StarterNoDoubles.TabIndex = 31
        Me.CB_StarterNoDoubles.Text = "ohne Doppel"
        Me.ToolTip1.SetToolTip(Me.CB_StarterNoDoubles, "Doppel werden in der Teilnehmerliste nicht ausgegeben.")
        Me.CB_StarterNoDoubles.UseVisualStyleBackColor = True
        '
        'CB_Zeitplan
        '
        Me.CB_Zeitplan.AutoSize = True
        Me.CB_Zeitplan.Location = New System.Drawing.Point(18, 178)
        Me.CB_Zeitplan.Name = "CB_Zeitplan"
        Me.CB_Zeitplan.Size = New System.Drawing.Size(64, 17)
        Me.CB_Zeitplan.TabIndex = 30
        Me.CB_Zeitplan.Text = "Zeitplan"
        Me.CB_Zeitplan.UseVisualStyleBackColor = True
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(165, 111)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(46, 13)
        Me.Label16.TabIndex = 29
        Me.Label16.Text = "bis Platz"
        Me.ToolTip1.SetToolTip(Me.Label16, "Höchste Platzierung die in der Spielerliste aufgeführt wird." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "0 = unb" & _
                "egrenzt")
        '
        'TB_max_Winners
        '
        Me.TB_max_Winners.Location = New System.Drawing.Point(130, 107)
        Me.TB_max_Winners.Name = "TB_max_Winners"
        Me.TB_max_Winners.Size = New System.Drawing.Size(29, 20)
        Me.TB_max_Winners.TabIndex = 28
        Me.TB_max_Winners.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TB_max_Winners, "Höchste Platzierung die in der Spielerliste aufgeführt wird." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "0 = unb" & _
                "egrenzt")
        '
        'CB_Winners
        '
        Me.CB_Winners.AutoSize = True
        Me.CB_Winners.Location = New System.Drawing.Point(18, 110)
        Me.CB_Winners.Name = "CB_Winners"
        Me.CB_Winners.Size = New System.Drawing.Size(116, 17)
        Me.CB_Winners.TabIndex = 27
        Me.CB_Winners.Text = "Siegerliste erstellen"
        Me.CB_Winners.UseVisualStyleBackColor = True
        '
        'CB_only_played_types
        '
        Me.CB_only_played_types.AutoSize = True
        Me.CB_only_played_types.Location = New System.Drawing.Point(18, 135)
        Me.CB_only_played_types.Name = "CB_only_played_types"
        Me.CB_only_played_types.Size = New System.Drawing.Size(155, 17)
        Me.CB_only_played_types.TabIndex = 26
        Me.CB_only_played_types.Text = "nur stattgefundene Klassen"
        Me.ToolTip1.SetToolTip(Me.CB_only_played_types, "Nicht ausgespielte Klassen (z.B. keine Teilnehmer) werden unterdrückt." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Empfehlu" & _
                "ng: Nur am Turnierende aktivieren." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        Me.CB_only_played_types.UseVisualStyleBackColor = True
        '
        'GB_TypeSort
        '
        Me.GB_TypeSort.Controls.Add(Me.RB_TypeSort_GroupSort)
        Me.GB_TypeSort.Controls.Add(Me.RB_TypeSort_Sort)
        Me.GB_TypeSort.Controls.Add(Me.RB_TypeSort_Nothing)
        Me.GB_TypeSort.Location = New System.Drawing.Point(229, 45)
        Me.GB_TypeSort.Name = "GB_TypeSort"
        Me.GB_TypeSort.Size = New System.Drawing.Size(158, 88)
        Me.GB_TypeSort.TabIndex = 24
        Me.GB_TypeSort.TabStop = False
        Me.GB_TypeSort.Text = "Klassen sortieren/gruppieren"
        '
        'RB_TypeSort_GroupSort
        '
        Me.RB_TypeSort_GroupSort.AutoSize = True
        Me.RB_TypeSort_GroupSort.Location = New System.Drawing.Point(6, 63)
        Me.RB_TypeSort_GroupSort.Name = "RB_TypeSort_GroupSort"
        Me.RB_TypeSort_GroupSort.Size = New System.Drawing.Size(143, 17)
        Me.RB_TypeSort_GroupSort.TabIndex = 2
        Me.RB_TypeSort_GroupSort.Text = "Gruppieren und Sortieren"
        Me.RB_TypeSort_GroupSort.UseVisualStyleBackColor = True
        '
        'RB_TypeSort_Sort
        '
        Me.RB_TypeSort_Sort.AutoSize = True
        Me.RB_TypeSort_Sort.Location = New System.Drawing.Point(6, 42)
        Me.RB_TypeSort_Sort.Name = "RB_TypeSort_Sort"
        Me.RB_TypeSort_Sort.Size = New System.Drawing.Size(123, 17)
        Me.RB_TypeSort_Sort.TabIndex = 1
        Me.RB_TypeSort_Sort.Text = "sortieren nach Name"
        Me.RB_TypeSort_Sort.UseVisualStyleBackColor = True
        '
        'RB_TypeSort_Nothing
        '
        Me.RB_TypeSort_Nothing.AutoSize = True
        Me.RB_TypeSort_Nothing.Location = New System.Drawing.Point(6, 19)
        Me.RB_TypeSort_Nothing.Name = "RB_TypeSort_Nothing"
        Me.RB_TypeSort_Nothing.Size = New System.Drawing.Size(91, 17)
        Me.RB_TypeSort_Nothing.TabIndex = 0
        Me.RB_TypeSort_Nothing.Text = "nicht sortieren"
        Me.RB_TypeSort_Nothing.UseVisualStyleBackColor = True
        '
        'CB_Starters
        '
        Me.CB_Starters.AutoSize = True
        Me.CB_Starters.Location = New System.Drawing.Point(18, 201)
        Me.CB_Starters.Name = "CB_Starters"
        Me.CB_Starters.Size = New System.Drawing.Size(96, 17)
        Me.CB_Starters.TabIndex = 23
        Me.CB_Starters.Text = "Teilnehmerliste"
        Me.CB_Starters.UseVisualStyleBackColor = True
        '
        'CB_Active_Tables
        '
        Me.CB_Active_Tables.AutoSize = True
        Me.CB_Active_Tables.Location = New System.Drawing.Point(18, 157)
        Me.CB_Active_Tables.Name = "CB_Active_Tables"
        Me.CB_Active_Tables.Size = New System.Drawing.Size(133, 17)
        Me.CB_Active_Tables.TabIndex = 22
        Me.CB_Active_Tables.Text = "Aktive Tische erstellen"
        Me.CB_Active_Tables.UseVisualStyleBackColor = True
        '
        'CB_Gruppendetails_Uhrzeit
        '
        Me.CB_Gruppendetails_Uhrzeit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_Gruppendetails_Uhrzeit.FormattingEnabled = True
        Me.CB_Gruppendetails_Uhrzeit.Items.AddRange(New Object() {"nein", "ja"})
        Me.CB_Gruppendetails_Uhrzeit.Location = New System.Drawing.Point(163, 74)
        Me.CB_Gruppendetails_Uhrzeit.Name = "CB_Gruppendetails_Uhrzeit"
        Me.CB_Gruppendetails_Uhrzeit.Size = New System.Drawing.Size(51, 21)
        Me.CB_Gruppendetails_Uhrzeit.TabIndex = 21
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(15, 77)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(133, 13)
        Me.Label13.TabIndex = 20
        Me.Label13.Text = "Gruppendetails mit Uhrzeit:"
        '
        'CB_Gruppenraster
        '
        Me.CB_Gruppenraster.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_Gruppenraster.FormattingEnabled = True
        Me.CB_Gruppenraster.Items.AddRange(New Object() {"nein", "ja"})
        Me.CB_Gruppenraster.Location = New System.Drawing.Point(163, 45)
        Me.CB_Gruppenraster.Name = "CB_Gruppenraster"
        Me.CB_Gruppenraster.Size = New System.Drawing.Size(51, 21)
        Me.CB_Gruppenraster.TabIndex = 19
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(15, 48)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(147, 13)
        Me.Label12.TabIndex = 18
        Me.Label12.Text = "Gruppen mit Raster anzeigen:"
        Me.ToolTip1.SetToolTip(Me.Label12, "Ausgabe des Rasters hinter den Gruppen.")
        '
        'TP_DB
        '
        Me.TP_DB.Controls.Add(Me.BT_TestConnect)
        Me.TP_DB.Controls.Add(Me.Label5)
        Me.TP_DB.Controls.Add(Me.TB_DB_Port)
        Me.TP_DB.Controls.Add(Me.Label4)
        Me.TP_DB.Controls.Add(Me.TB_DB_Passwort)
        Me.TP_DB.Controls.Add(Me.Label3)
        Me.TP_DB.Controls.Add(Me.TB_DB_Username)
        Me.TP_DB.Controls.Add(Me.Label2)
        Me.TP_DB.Controls.Add(Me.TB_DB_Name)
        Me.TP_DB.Controls.Add(Me.Label1)
        Me.TP_DB.Controls.Add(Me.TB_DB_Pfad)
        Me.TP_DB.Location = New System.Drawing.Point(4, 22)
        Me.TP_DB.Name = "TP_DB"
        Me.TP_DB.Padding = New System.Windows.Forms.Padding(3)
        Me.TP_DB.Size = New System.Drawing.Size(401, 258)
        Me.TP_DB.TabIndex = 0
        Me.TP_DB.Text = "DB Verbindung"
        Me.TP_DB.UseVisualStyleBackColor = True
        '
        'BT_TestConnect
        '
        Me.BT_TestConnect.AccessibleDescription = ""
        Me.BT_TestConnect.Location = New System.Drawing.Point(320, 229)
        Me.BT_TestConnect.Name = "BT_TestConnect"
        Me.BT_TestConnect.Size = New System.Drawing.Size(75, 23)
        Me.BT_TestConnect.TabIndex = 4
        Me.BT_TestConnect.Text = "Verbinden"
        Me.ToolTip1.SetToolTip(Me.BT_TestConnect, "Verbindungstest")
        Me.BT_TestConnect.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(14, 44)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(81, 13)
        Me.Label5.TabIndex = 21
        Me.Label5.Text = "Datenbankport:"
        '
        'TB_DB_Port
        '
        Me.TB_DB_Port.Location = New System.Drawing.Point(104, 41)
        Me.TB_DB_Port.Name = "TB_DB_Port"
        Me.TB_DB_Port.Size = New System.Drawing.Size(291, 20)
        Me.TB_DB_Port.TabIndex = 20
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(14, 122)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(53, 13)
        Me.Label4.TabIndex = 19
        Me.Label4.Text = "Passwort:"
        '
        'TB_DB_Passwort
        '
        Me.TB_DB_Passwort.Location = New System.Drawing.Point(104, 119)
        Me.TB_DB_Passwort.Name = "TB_DB_Passwort"
        Me.TB_DB_Passwort.Size = New System.Drawing.Size(291, 20)
        Me.TB_DB_Passwort.TabIndex = 18
        Me.TB_DB_Passwort.UseSystemPasswordChar = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(14, 96)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(78, 13)
        Me.Label3.TabIndex = 17
        Me.Label3.Text = "Benutzername:"
        '
        'TB_DB_Username
        '
        Me.TB_DB_Username.Location = New System.Drawing.Point(104, 93)
        Me.TB_DB_Username.Name = "TB_DB_Username"
        Me.TB_DB_Username.Size = New System.Drawing.Size(291, 20)
        Me.TB_DB_Username.TabIndex = 16
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(14, 70)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(89, 13)
        Me.Label2.TabIndex = 15
        Me.Label2.Text = "Datenbankname:"
        '
        'TB_DB_Name
        '
        Me.TB_DB_Name.Location = New System.Drawing.Point(104, 67)
        Me.TB_DB_Name.Name = "TB_DB_Name"
        Me.TB_DB_Name.Size = New System.Drawing.Size(291, 20)
        Me.TB_DB_Name.TabIndex = 14
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(14, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(84, 13)
        Me.Label1.TabIndex = 13
        Me.Label1.Text = "Datenbankpfad:"
        '
        'TB_DB_Pfad
        '
        Me.TB_DB_Pfad.Location = New System.Drawing.Point(104, 15)
        Me.TB_DB_Pfad.Name = "TB_DB_Pfad"
        Me.TB_DB_Pfad.Size = New System.Drawing.Size(291, 20)
        Me.TB_DB_Pfad.TabIndex = 12
        '
        'TP_FTP
        '
        Me.TP_FTP.Controls.Add(Me.BT_FTP_Del)
        Me.TP_FTP.Controls.Add(Me.Label19)
        Me.TP_FTP.Controls.Add(Me.CB_FTP_passiv)
        Me.TP_FTP.Controls.Add(Me.CB_FTP_accept_all)
        Me.TP_FTP.Controls.Add(Me.CB_FTP_Protokoll)
        Me.TP_FTP.Controls.Add(Me.Label18)
        Me.TP_FTP.Controls.Add(Me.TB_FTP_Port)
        Me.TP_FTP.Controls.Add(Me.Label17)
        Me.TP_FTP.Controls.Add(Me.TB_FTP_SSH)
        Me.TP_FTP.Controls.Add(Me.CB_man_Upload)
        Me.TP_FTP.Controls.Add(Me.L_FTP_Gesamtpfad)
        Me.TP_FTP.Controls.Add(Me.BT_FTP_Test)
        Me.TP_FTP.Controls.Add(Me.Label9)
        Me.TP_FTP.Controls.Add(Me.Label_FTP_Login)
        Me.TP_FTP.Controls.Add(Me.TB_FTP_Login)
        Me.TP_FTP.Controls.Add(Me.Label7)
        Me.TP_FTP.Controls.Add(Me.TB_FTP_Remote)
        Me.TP_FTP.Controls.Add(Me.TB_FTP_Passwort)
        Me.TP_FTP.Controls.Add(Me.Label8)
        Me.TP_FTP.Controls.Add(Me.TB_FTP_Host)
        Me.TP_FTP.Location = New System.Drawing.Point(4, 22)
        Me.TP_FTP.Name = "TP_FTP"
        Me.TP_FTP.Padding = New System.Windows.Forms.Padding(3)
        Me.TP_FTP.Size = New System.Drawing.Size(401, 258)
        Me.TP_FTP.TabIndex = 1
        Me.TP_FTP.Text = "FTP Verbindung"
        Me.ToolTip1.SetToolTip(Me.TP_FTP, "Öffnet ein neues Fenster wo man hochgeladene Turniere vom Server wieder löschen k" & _
                "ann.")
        Me.TP_FTP.UseVisualStyleBackColor = True
        '
        'BT_FTP_Del
        '
        Me.BT_FTP_Del.AccessibleDescription = ""
        Me.BT_FTP_Del.Enabled = False
        Me.BT_FTP_Del.Location = New System.Drawing.Point(17, 227)
        Me.BT_FTP_Del.Name = "BT_FTP_Del"
        Me.BT_FTP_Del.Size = New System.Drawing.Size(96, 23)
        Me.BT_FTP_Del.TabIndex = 42
        Me.BT_FTP_Del.Text = "Turniere löschen"
        Me.ToolTip1.SetToolTip(Me.BT_FTP_Del, resources.GetString("BT_FTP_Del.ToolTip"))
        Me.BT_FTP_Del.UseVisualStyleBackColor = True
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(101, 150)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(229, 26)
        Me.Label19.TabIndex = 41
        Me.Label19.Text = "{db} = Datenbankpfad ohne ""alderix_"" Prefix" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "{turnier} = ClickTT Turniernam" & _
            "e + Turnierdatum"
        '
        'CB_FTP_passiv
        '
        Me.CB_FTP_passiv.AutoSize = True
        Me.CB_FTP_passiv.Checked = True
        Me.CB_FTP_passiv.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CB_FTP_passiv.Location = New System.Drawing.Point(320, 129)
        Me.CB_FTP_passiv.Name = "CB_FTP_passiv"
        Me.CB_FTP_passiv.Size = New System.Drawing.Size(83, 17)
        Me.CB_FTP_passiv.TabIndex = 40
        Me.CB_FTP_passiv.Text = "passiv Mod."
        Me.ToolTip1.SetToolTip(Me.CB_FTP_passiv, "Passive Modus nutzen")
        Me.CB_FTP_passiv.UseVisualStyleBackColor = True
        '
        'CB_FTP_accept_all
        '
        Me.CB_FTP_accept_all.AutoSize = True
        Me.CB_FTP_accept_all.Location = New System.Drawing.Point(320, 100)
        Me.CB_FTP_accept_all.Name = "CB_FTP_accept_all"
        Me.CB_FTP_accept_all.Size = New System.Drawing.Size(86, 17)
        Me.CB_FTP_accept_all.TabIndex = 39
        Me.CB_FTP_accept_all.Text = "alle zulassen"
        Me.ToolTip1.SetToolTip(Me.CB_FTP_accept_all, "Jeden SSH-Key akzeptieren (unsicher)." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "SSH-Key wird dann nicht benö" & _
                "tigt.")
        Me.CB_FTP_accept_all.UseVisualStyleBackColor = True
        '
        'CB_FTP_Protokoll
        '
        Me.CB_FTP_Protokoll.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_FTP_Protokoll.FormattingEnabled = True
        Me.CB_FTP_Protokoll.Items.AddRange(New Object() {"FTP", "SFTP"})
        Me.CB_FTP_Protokoll.Location = New System.Drawing.Point(320, 69)
        Me.CB_FTP_Protokoll.Name = "CB_FTP_Protokoll"
        Me.CB_FTP_Protokoll.Size = New System.Drawing.Size(75, 21)
        Me.CB_FTP_Protokoll.TabIndex = 38
        Me.ToolTip1.SetToolTip(Me.CB_FTP_Protokoll, "SFTP: FTP via SSH" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "FTP: normaler FTP")
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(332, 51)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(51, 13)
        Me.Label18.TabIndex = 37
        Me.Label18.Text = "Protokoll:"
        '
        'TB_FTP_Port
        '
        Me.TB_FTP_Port.Location = New System.Drawing.Point(320, 15)
        Me.TB_FTP_Port.Name = "TB_FTP_Port"
        Me.TB_FTP_Port.Size = New System.Drawing.Size(75, 20)
        Me.TB_FTP_Port.TabIndex = 36
        Me.ToolTip1.SetToolTip(Me.TB_FTP_Port, "FTP-Port. 0 zur Verwendung der Standardports")
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(14, 101)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(80, 13)
        Me.Label17.TabIndex = 35
        Me.Label17.Text = "SSH-Schlüssel:"
        '
        'TB_FTP_SSH
        '
        Me.TB_FTP_SSH.Location = New System.Drawing.Point(104, 98)
        Me.TB_FTP_SSH.Name = "TB_FTP_SSH"
        Me.TB_FTP_SSH.Size = New System.Drawing.Size(205, 20)
        Me.TB_FTP_SSH.TabIndex = 34
        Me.ToolTip1.SetToolTip(Me.TB_FTP_SSH, "SSH Fingerprint des Servers")
        '
        'CB_man_Upload
        '
        Me.CB_man_Upload.AutoSize = True
        Me.CB_man_Upload.Location = New System.Drawing.Point(180, 233)
        Me.CB_man_Upload.Name = "CB_man_Upload"
        Me.CB_man_Upload.Size = New System.Drawing.Size(129, 17)
        Me.CB_man_Upload.TabIndex = 33
        Me.CB_man_Upload.Text = "Manuelles Hochladen"
        Me.ToolTip1.SetToolTip(Me.CB_man_Upload, resources.GetString("CB_man_Upload.ToolTip"))
        Me.CB_man_Upload.UseVisualStyleBackColor = True
        '
        'L_FTP_Gesamtpfad
        '
        Me.L_FTP_Gesamtpfad.AutoSize = True
        Me.L_FTP_Gesamtpfad.Location = New System.Drawing.Point(14, 188)
        Me.L_FTP_Gesamtpfad.Name = "L_FTP_Gesamtpfad"
        Me.L_FTP_Gesamtpfad.Size = New System.Drawing.Size(55, 13)
        Me.L_FTP_Gesamtpfad.TabIndex = 32
        Me.L_FTP_Gesamtpfad.Text = "FTP-Pfad:"
        '
        'BT_FTP_Test
        '
        Me.BT_FTP_Test.AccessibleDescription = ""
        Me.BT_FTP_Test.Location = New System.Drawing.Point(320, 229)
        Me.BT_FTP_Test.Name = "BT_FTP_Test"
        Me.BT_FTP_Test.Size = New System.Drawing.Size(75, 23)
        Me.BT_FTP_Test.TabIndex = 30
        Me.BT_FTP_Test.Text = "Verbinden"
        Me.ToolTip1.SetToolTip(Me.BT_FTP_Test, "Verbindungstest")
        Me.BT_FTP_Test.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(14, 72)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(53, 13)
        Me.Label9.TabIndex = 29
        Me.Label9.Text = "Passwort:"
        '
        'Label_FTP_Login
        '
        Me.Label_FTP_Login.AutoSize = True
        Me.Label_FTP_Login.Location = New System.Drawing.Point(14, 46)
        Me.Label_FTP_Login.Name = "Label_FTP_Login"
        Me.Label_FTP_Login.Size = New System.Drawing.Size(78, 13)
        Me.Label_FTP_Login.TabIndex = 28
        Me.Label_FTP_Login.Text = "Benutzername:"
        '
        'TB_FTP_Login
        '
        Me.TB_FTP_Login.Location = New System.Drawing.Point(104, 43)
        Me.TB_FTP_Login.Name = "TB_FTP_Login"
        Me.TB_FTP_Login.Size = New System.Drawing.Size(205, 20)
        Me.TB_FTP_Login.TabIndex = 23
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(14, 130)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(84, 13)
        Me.Label7.TabIndex = 26
        Me.Label7.Text = "Pfad auf Server:"
        '
        'TB_FTP_Remote
        '
        Me.TB_FTP_Remote.Location = New System.Drawing.Point(104, 127)
        Me.TB_FTP_Remote.Name = "TB_FTP_Remote"
        Me.TB_FTP_Remote.Size = New System.Drawing.Size(205, 20)
        Me.TB_FTP_Remote.TabIndex = 25
        '
        'TB_FTP_Passwort
        '
        Me.TB_FTP_Passwort.Location = New System.Drawing.Point(104, 69)
        Me.TB_FTP_Passwort.Name = "TB_FTP_Passwort"
        Me.TB_FTP_Passwort.Size = New System.Drawing.Size(205, 20)
        Me.TB_FTP_Passwort.TabIndex = 24
        Me.TB_FTP_Passwort.UseSystemPasswordChar = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(14, 18)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(62, 13)
        Me.Label8.TabIndex = 23
        Me.Label8.Text = "Host / Port:"
        '
        'TB_FTP_Host
        '
        Me.TB_FTP_Host.Location = New System.Drawing.Point(104, 15)
        Me.TB_FTP_Host.Name = "TB_FTP_Host"
        Me.TB_FTP_Host.Size = New System.Drawing.Size(205, 20)
        Me.TB_FTP_Host.TabIndex = 22
        '
        'TP_Settings
        '
        Me.TP_Settings.Controls.Add(Me.BT_Import)
        Me.TP_Settings.Controls.Add(Me.BT_Export)
        Me.TP_Settings.Controls.Add(Me.BT_HTML)
        Me.TP_Settings.Controls.Add(Me.BT_Startuppath)
        Me.TP_Settings.Controls.Add(Me.Label15)
        Me.TP_Settings.Controls.Add(Me.TB_NavTextDel)
        Me.TP_Settings.Controls.Add(Me.GB_KlassenProReihe)
        Me.TP_Settings.Controls.Add(Me.GroupBox1)
        Me.TP_Settings.Controls.Add(Me.BT_CopyLayoutAgain)
        Me.TP_Settings.Controls.Add(Me.Label14)
        Me.TP_Settings.Controls.Add(Me.CB_VorlageLayout)
        Me.TP_Settings.Controls.Add(Me.GB_Autorun)
        Me.TP_Settings.Location = New System.Drawing.Point(4, 22)
        Me.TP_Settings.Name = "TP_Settings"
        Me.TP_Settings.Size = New System.Drawing.Size(401, 258)
        Me.TP_Settings.TabIndex = 4
        Me.TP_Settings.Text = "Einstellungen"
        Me.TP_Settings.UseVisualStyleBackColor = True
        '
        'BT_Import
        '
        Me.BT_Import.Location = New System.Drawing.Point(188, 223)
        Me.BT_Import.Name = "BT_Import"
        Me.BT_Import.Size = New System.Drawing.Size(95, 23)
        Me.BT_Import.TabIndex = 27
        Me.BT_Import.Text = "Import"
        Me.BT_Import.UseVisualStyleBackColor = True
        '
        'BT_Export
        '
        Me.BT_Export.Location = New System.Drawing.Point(289, 223)
        Me.BT_Export.Name = "BT_Export"
        Me.BT_Export.Size = New System.Drawing.Size(95, 23)
        Me.BT_Export.TabIndex = 26
        Me.BT_Export.Text = "Export"
        Me.BT_Export.UseVisualStyleBackColor = True
        '
        'BT_HTML
        '
        Me.BT_HTML.Location = New System.Drawing.Point(289, 62)
        Me.BT_HTML.Name = "BT_HTML"
        Me.BT_HTML.Size = New System.Drawing.Size(95, 23)
        Me.BT_HTML.TabIndex = 25
        Me.BT_HTML.Text = "index.content"
        Me.ToolTip1.SetToolTip(Me.BT_HTML, "Bearbeitung der index.content des aktiven Turniers")
        Me.BT_HTML.UseVisualStyleBackColor = True
        '
        'BT_Startuppath
        '
        Me.BT_Startuppath.Location = New System.Drawing.Point(289, 28)
        Me.BT_Startuppath.Name = "BT_Startuppath"
        Me.BT_Startuppath.Size = New System.Drawing.Size(95, 23)
        Me.BT_Startuppath.TabIndex = 24
        Me.BT_Startuppath.Text = "Progammpfad"
        Me.BT_Startuppath.UseVisualStyleBackColor = True
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(18, 102)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(112, 13)
        Me.Label15.TabIndex = 23
        Me.Label15.Text = "Navigation optimieren:"
        '
        'TB_NavTextDel
        '
        Me.TB_NavTextDel.Location = New System.Drawing.Point(143, 99)
        Me.TB_NavTextDel.Name = "TB_NavTextDel"
        Me.TB_NavTextDel.Size = New System.Drawing.Size(241, 20)
        Me.TB_NavTextDel.TabIndex = 22
        Me.ToolTip1.SetToolTip(Me.TB_NavTextDel, "Wenn ""Gruppieren und Sortieren"" gewählt wurde, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "werden die hier eingegeb" & _
                "enen, mit Simikolon getrennten, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Wörter entfernt!")
        '
        'GB_KlassenProReihe
        '
        Me.GB_KlassenProReihe.Controls.Add(Me.CB_AnzKlassenProReihe)
        Me.GB_KlassenProReihe.Location = New System.Drawing.Point(279, 160)
        Me.GB_KlassenProReihe.Name = "GB_KlassenProReihe"
        Me.GB_KlassenProReihe.Size = New System.Drawing.Size(105, 47)
        Me.GB_KlassenProReihe.TabIndex = 21
        Me.GB_KlassenProReihe.TabStop = False
        Me.GB_KlassenProReihe.Text = "Klassen/Reihe"
        Me.ToolTip1.SetToolTip(Me.GB_KlassenProReihe, "Anzahl der Klassen pro Reihe bei Navigation oben")
        '
        'CB_AnzKlassenProReihe
        '
        Me.CB_AnzKlassenProReihe.AutoCompleteCustomSource.AddRange(New String() {"4", "5", "6", "7", "8"})
        Me.CB_AnzKlassenProReihe.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_AnzKlassenProReihe.FormattingEnabled = True
        Me.CB_AnzKlassenProReihe.Items.AddRange(New Object() {"4", "5", "6", "7", "8"})
        Me.CB_AnzKlassenProReihe.Location = New System.Drawing.Point(10, 17)
        Me.CB_AnzKlassenProReihe.Name = "CB_AnzKlassenProReihe"
        Me.CB_AnzKlassenProReihe.Size = New System.Drawing.Size(89, 21)
        Me.CB_AnzKlassenProReihe.TabIndex = 19
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.RB_NavLageOben)
        Me.GroupBox1.Controls.Add(Me.RB_NavLageLinks)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 159)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(254, 48)
        Me.GroupBox1.TabIndex = 20
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Lage der Hauptnavigation gem. Layout"
        '
        'RB_NavLageOben
        '
        Me.RB_NavLageOben.AutoSize = True
        Me.RB_NavLageOben.Location = New System.Drawing.Point(152, 20)
        Me.RB_NavLageOben.Name = "RB_NavLageOben"
        Me.RB_NavLageOben.Size = New System.Drawing.Size(103, 17)
        Me.RB_NavLageOben.TabIndex = 20
        Me.RB_NavLageOben.Text = "Navigation oben"
        Me.RB_NavLageOben.UseVisualStyleBackColor = True
        '
        'RB_NavLageLinks
        '
        Me.RB_NavLageLinks.AutoSize = True
        Me.RB_NavLageLinks.Location = New System.Drawing.Point(9, 21)
        Me.RB_NavLageLinks.Name = "RB_NavLageLinks"
        Me.RB_NavLageLinks.Size = New System.Drawing.Size(134, 17)
        Me.RB_NavLageLinks.TabIndex = 19
        Me.RB_NavLageLinks.Text = "Navigation links/rechts"
        Me.RB_NavLageLinks.UseVisualStyleBackColor = True
        '
        'BT_CopyLayoutAgain
        '
        Me.BT_CopyLayoutAgain.Location = New System.Drawing.Point(272, 126)
        Me.BT_CopyLayoutAgain.Name = "BT_CopyLayoutAgain"
        Me.BT_CopyLayoutAgain.Size = New System.Drawing.Size(113, 21)
        Me.BT_CopyLayoutAgain.TabIndex = 9
        Me.BT_CopyLayoutAgain.Text = "Layout ersetzen"
        Me.ToolTip1.SetToolTip(Me.BT_CopyLayoutAgain, "Ersetzt das vorhandende Layout des aktuell ausgewählten Turniers" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(s" & _
                "iehe Datenbankname) mit dem ausgewählten Vorlagelayout.")
        Me.BT_CopyLayoutAgain.UseVisualStyleBackColor = True
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(18, 129)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(140, 13)
        Me.Label14.TabIndex = 19
        Me.Label14.Text = "Vorlagelayout bei Erstellung:"
        '
        'CB_VorlageLayout
        '
        Me.CB_VorlageLayout.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_VorlageLayout.FormattingEnabled = True
        Me.CB_VorlageLayout.Location = New System.Drawing.Point(164, 126)
        Me.CB_VorlageLayout.Name = "CB_VorlageLayout"
        Me.CB_VorlageLayout.Size = New System.Drawing.Size(102, 21)
        Me.CB_VorlageLayout.TabIndex = 19
        '
        'GB_Autorun
        '
        Me.GB_Autorun.Controls.Add(Me.RB_GnUpload)
        Me.GB_Autorun.Controls.Add(Me.Label11)
        Me.GB_Autorun.Controls.Add(Me.RB_OnlyGenerate)
        Me.GB_Autorun.Controls.Add(Me.CB_Intervall)
        Me.GB_Autorun.Controls.Add(Me.Label10)
        Me.GB_Autorun.Location = New System.Drawing.Point(12, 14)
        Me.GB_Autorun.Name = "GB_Autorun"
        Me.GB_Autorun.Size = New System.Drawing.Size(255, 74)
        Me.GB_Autorun.TabIndex = 19
        Me.GB_Autorun.TabStop = False
        Me.GB_Autorun.Text = "Autorun"
        '
        'RB_GnUpload
        '
        Me.RB_GnUpload.AutoSize = True
        Me.RB_GnUpload.Checked = True
        Me.RB_GnUpload.Location = New System.Drawing.Point(110, 20)
        Me.RB_GnUpload.Name = "RB_GnUpload"
        Me.RB_GnUpload.Size = New System.Drawing.Size(145, 17)
        Me.RB_GnUpload.TabIndex = 1
        Me.RB_GnUpload.TabStop = True
        Me.RB_GnUpload.Text = "Generieren und uploaden"
        Me.RB_GnUpload.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(187, 48)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(23, 13)
        Me.Label11.TabIndex = 18
        Me.Label11.Text = "min"
        '
        'RB_OnlyGenerate
        '
        Me.RB_OnlyGenerate.AutoSize = True
        Me.RB_OnlyGenerate.Location = New System.Drawing.Point(7, 20)
        Me.RB_OnlyGenerate.Name = "RB_OnlyGenerate"
        Me.RB_OnlyGenerate.Size = New System.Drawing.Size(95, 17)
        Me.RB_OnlyGenerate.TabIndex = 0
        Me.RB_OnlyGenerate.Text = "Nur generieren"
        Me.RB_OnlyGenerate.UseVisualStyleBackColor = True
        '
        'CB_Intervall
        '
        Me.CB_Intervall.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_Intervall.FormattingEnabled = True
        Me.CB_Intervall.Items.AddRange(New Object() {"1", "2", "5", "10", "15", "30", "45", "60"})
        Me.CB_Intervall.Location = New System.Drawing.Point(131, 45)
        Me.CB_Intervall.Name = "CB_Intervall"
        Me.CB_Intervall.Size = New System.Drawing.Size(50, 21)
        Me.CB_Intervall.TabIndex = 17
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(6, 48)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(119, 13)
        Me.Label10.TabIndex = 16
        Me.Label10.Text = "Aktuallisierungsintervall:"
        '
        'TP_Log
        '
        Me.TP_Log.Controls.Add(Me.TB_Log)
        Me.TP_Log.Location = New System.Drawing.Point(4, 22)
        Me.TP_Log.Name = "TP_Log"
        Me.TP_Log.Size = New System.Drawing.Size(401, 258)
        Me.TP_Log.TabIndex = 3
        Me.TP_Log.Text = "Log"
        Me.TP_Log.UseVisualStyleBackColor = True
        '
        'TP_Info
        '
        Me.TP_Info.Controls.Add(Me.LabelProductName)
        Me.TP_Info.Controls.Add(Me.LabelVersion)
        Me.TP_Info.Controls.Add(Me.LabelCopyright)
        Me.TP_Info.Controls.Add(Me.TextBoxDescription)
        Me.TP_Info.Location = New System.Drawing.Point(4, 22)
        Me.TP_Info.Name = "TP_Info"
        Me.TP_Info.Size = New System.Drawing.Size(401, 258)
        Me.TP_Info.TabIndex = 2
        Me.TP_Info.Text = "Info"
        Me.TP_Info.UseVisualStyleBackColor = True
        '
        'LabelProductName
        '
        Me.LabelProductName.AutoSize = True
        Me.LabelProductName.Location = New System.Drawing.Point(16, 13)
        Me.LabelProductName.Name = "LabelProductName"
        Me.LabelProductName.Size = New System.Drawing.Size(72, 13)
        Me.LabelProductName.TabIndex = 8
        Me.LabelProductName.Text = "ProductName"
        '
        'LabelVersion
        '
        Me.LabelVersion.AutoSize = True
        Me.LabelVersion.Location = New System.Drawing.Point(16, 34)
        Me.LabelVersion.Name = "LabelVersion"
        Me.LabelVersion.Size = New System.Drawing.Size(42, 13)
        Me.LabelVersion.TabIndex = 7
        Me.LabelVersion.Text = "Version"
        '
        'LabelCopyright
        '
        Me.LabelCopyright.AutoSize = True
        Me.LabelCopyright.Location = New System.Drawing.Point(16, 56)
        Me.LabelCopyright.Name = "LabelCopyright"
        Me.LabelCopyright.Size = New System.Drawing.Size(51, 13)
        Me.LabelCopyright.TabIndex = 6
        Me.LabelCopyright.Text = "Copyright"
        '
        'TextBoxDescription
        '
        Me.TextBoxDescription.BackColor = System.Drawing.SystemColors.Window
        Me.TextBoxDescription.Location = New System.Drawing.Point(19, 81)
        Me.TextBoxDescription.Margin = New System.Windows.Forms.Padding(6, 3, 3, 3)
        Me.TextBoxDescription.Multiline = True
        Me.TextBoxDescription.Name = "TextBoxDescription"
        Me.TextBoxDescription.ReadOnly = True
        Me.TextBoxDescription.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TextBoxDescription.Size = New System.Drawing.Size(363, 161)
        Me.TextBoxDescription.TabIndex = 4
        Me.TextBoxDescription.TabStop = False
        Me.TextBoxDescription.Text = resources.GetString("TextBoxDescription.Text")
        '
        'BT_Generate
        '
        Me.BT_Generate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BT_Generate.Location = New System.Drawing.Point(97, 313)
        Me.BT_Generate.Name = "BT_Generate"
        Me.BT_Generate.Size = New System.Drawing.Size(75, 23)
        Me.BT_Generate.TabIndex = 4
        Me.BT_Generate.Text = "Generieren"
        Me.BT_Generate.UseVisualStyleBackColor = True
        '
        'BT_MUpload
        '
        Me.BT_MUpload.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BT_MUpload.Location = New System.Drawing.Point(16, 313)
        Me.BT_MUpload.Name = "BT_MUpload"
        Me.BT_MUpload.Size = New System.Drawing.Size(75, 23)
        Me.BT_MUpload.TabIndex = 5
        Me.BT_MUpload.Text = "Hochladen"
        Me.BT_MUpload.UseVisualStyleBackColor = True
        '
        'BT_Autorun
        '
        Me.BT_Autorun.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BT_Autorun.Location = New System.Drawing.Point(269, 313)
        Me.BT_Autorun.Name = "BT_Autorun"
        Me.BT_Autorun.Size = New System.Drawing.Size(75, 23)
        Me.BT_Autorun.TabIndex = 6
        Me.BT_Autorun.Text = "Automatik"
        Me.BT_Autorun.UseVisualStyleBackColor = True
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TS_ProgressBar, Me.TS_Label})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 349)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(437, 22)
        Me.StatusStrip1.TabIndex = 8
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'TS_ProgressBar
        '
        Me.TS_ProgressBar.Name = "TS_ProgressBar"
        Me.TS_ProgressBar.Size = New System.Drawing.Size(200, 16)
        Me.TS_ProgressBar.Step = 1
        '
        'TS_Label
        '
        Me.TS_Label.Name = "TS_Label"
        Me.TS_Label.Size = New System.Drawing.Size(220, 17)
        Me.TS_Label.Spring = True
        Me.TS_Label.Text = "Automatik gestoppt."
        Me.TS_Label.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ToolTip1
        '
        Me.ToolTip1.ToolTipTitle = "Info"
        '
        'BT_Reset
        '
        Me.BT_Reset.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BT_Reset.Location = New System.Drawing.Point(178, 313)
        Me.BT_Reset.Name = "BT_Reset"
        Me.BT_Reset.Size = New System.Drawing.Size(85, 23)
        Me.BT_Reset.TabIndex = 9
        Me.BT_Reset.Text = "Zurücksetzen"
        Me.ToolTip1.SetToolTip(Me.BT_Reset, "Beim nächsten Hochladen werden alle Dateien hochgeladen. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Sinnvoll, wenn" & _
                " die Dateien im Internet sich von der lokalen Versionen unterscheiden." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        Me.BT_Reset.UseVisualStyleBackColor = True
        '
        'Main
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(437, 371)
        Me.Controls.Add(Me.BT_Reset)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.BT_Autorun)
        Me.Controls.Add(Me.BT_MUpload)
        Me.Controls.Add(Me.BT_Generate)
        Me.Controls.Add(Me.TC_Main)
        Me.Controls.Add(Me.BT_Exit)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Main"
        Me.Text = "ALDERIX-Online"
        Me.TC_Main.ResumeLayout(False)
        Me.TP_Ausgabe.ResumeLayout(False)
        Me.TP_Ausgabe.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GB_TypeSort.ResumeLayout(False)
        Me.GB_TypeSort.PerformLayout()
        Me.TP_DB.ResumeLayout(False)
        Me.TP_DB.PerformLayout()
        Me.TP_FTP.ResumeLayout(False)
        Me.TP_FTP.PerformLayout()
        Me.TP_Settings.ResumeLayout(False)
        Me.TP_Settings.PerformLayout()
        Me.GB_KlassenProReihe.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GB_Autorun.ResumeLayout(False)
        Me.GB_Autorun.PerformLayout()
        Me.TP_Log.ResumeLayout(False)
        Me.TP_Log.PerformLayout()
        Me.TP_Info.ResumeLayout(False)
        Me.TP_Info.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
