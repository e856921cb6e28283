Partial Class frmMain
    Inherits System.Windows.Forms.Form

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

#Region " Vom Windows Form Designer generierter Code "

    Public Sub New()
        MyBase.New()

        ' Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

        ' Exceptions on the UI thread end in CatchThreadExeption's message.
        CTE = New CatchThreadExeption
        AddHandler Application.ThreadException, AddressOf CTE.CatchThreadException

        AddHandler MenuItemBeenden.Click, AddressOf CloseForm
        AddHandler MenuItemNew.Click, AddressOf Neustart
        AddHandler MenuItemCalenderSetBack.Click, AddressOf FileSetBackMe
        AddHandler MenuItemMusicOnOff.Click, AddressOf PicBoxWaveOn
        AddHandler MenuItemMusicStop.Click, AddressOf Musik_Stop
        AddHandler MenuItemTest.Click, AddressOf TestZeit
        AddHandler MenuItemDeutsch.Click, AddressOf Deutsch
        AddHandler MenuItemEnglisch.Click, AddressOf Englisch
        AddHandler MenuItemGiftFolderCreate.Click, AddressOf Verschenken
        AddHandler MenuItemGiftFolderImport.Click, AddressOf GiftDirImport
        AddHandler MenuItemGiftFolderLoad.Click, AddressOf PictureGiftDir
        AddHandler MenuItemOwnPicsCreate.Click, AddressOf PictureSearch
        AddHandler MenuItemOwnPicsLoad.Click, AddressOf PictureEigene
        AddHandler MenuItemOwnMusicCreate.Click, AddressOf WaveSearch
        AddHandler MenuItemOwnMusicLoad.Click, AddressOf EigeneMusikLaden
        AddHandler MenuItemMusicTitleChange.Click, AddressOf Mein_Title_wechseln
        AddHandler ListBoxMeineMusikWahl.Click, AddressOf Meine_Musik_gewählt
        AddHandler MenuItemSemPicsLoad.Click, AddressOf PictureNorsania
        AddHandler MenuItemSemMusicLoad.Click, AddressOf NorsaniaMusikLaden
        AddHandler MenuItemSemMusicTitleChange.Click, AddressOf Norsania_Title_wechseln
        AddHandler ListBoxNorsaniaMusikWahl.Click, AddressOf Norsania_Musik_gewählt
        AddHandler MenuItemSemHome.Click, AddressOf Norsania_Home
        AddHandler MenuItemSemInfo.Click, AddressOf Info
        AddHandler Closing, AddressOf frmMain_Closing
        AddHandler Shown, AddressOf frmMain_Shown
    End Sub

    ' HINWEIS: Die folgende Prozedur ist für den Windows Form Designer erforderlich.
    ' Das Bearbeiten ist mit dem Windows Form Designer möglich.  
    ' Das Bearbeiten mit dem Code-Editor ist nicht möglich.    
    Friend WithEvents OpenFileDialogPic1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents LBxPic As System.Windows.Forms.ListBox
    Friend WithEvents MenuItem10 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemSemHome As System.Windows.Forms.MenuItem
    Friend WithEvents OpenFileDialogPic2 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents MenuItemSemInfo As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemMyDir As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemOwnMusic As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemSemDir As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemSemPicsLoad As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemSemMusicLoad As System.Windows.Forms.MenuItem
    Friend WithEvents OpenFileDialogWave As System.Windows.Forms.OpenFileDialog
    Friend WithEvents MenuItemOwnMusicCreate As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemOwnMusicLoad As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemOwnPics As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemOwnPicsCreate As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemOwnPicsLoad As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemMusicTitleChange As System.Windows.Forms.MenuItem
    Friend WithEvents ListBoxMeineMusikWahl As System.Windows.Forms.ListBox
    Friend WithEvents MenuItemSemMusicTitleChange As System.Windows.Forms.MenuItem
    Friend WithEvents ListBoxNorsaniaMusikWahl As System.Windows.Forms.ListBox
    Friend WithEvents MenuItemGeschenk As System.Windows.Forms.MenuItem
    Friend WithEvents OpenFileDialogGift As System.Windows.Forms.OpenFileDialog
    Friend WithEvents OpenFileDialogFrontGift As System.Windows.Forms.OpenFileDialog
    Friend WithEvents MenuItemGiftFolderCreate As System.Windows.Forms.MenuItem
    Friend WithEvents OpenFileDialogMusicGift As System.Windows.Forms.OpenFileDialog
    Friend WithEvents MenuItemGiftFolderImport As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemMusicStop As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemGiftFolderLoad As System.Windows.Forms.MenuItem
    Friend WithEvents FolderBrowserGiftDir As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents MenuItemTest As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemLanguage As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemDeutsch As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemEnglisch As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemHilfe As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemNew As System.Windows.Forms.MenuItem
    Private components As System.ComponentModel.IContainer
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents MenuItemDatei As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemBeenden As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemEinstellungen As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemCalenderSetBack As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemMusicOnOff As System.Windows.Forms.MenuItem
    Friend WithEvents filesearch As System.Windows.Forms.OpenFileDialog

    <DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.MainMenu1 = New System.Windows.Forms.MainMenu(Me.components)
        Me.MenuItemDatei = New System.Windows.Forms.MenuItem()
        Me.MenuItemBeenden = New System.Windows.Forms.MenuItem()
        Me.MenuItemNew = New System.Windows.Forms.MenuItem()
        Me.MenuItemEinstellungen = New System.Windows.Forms.MenuItem()
        Me.MenuItemCalenderSetBack = New System.Windows.Forms.MenuItem()
        Me.MenuItemMusicOnOff = New System.Windows.Forms.MenuItem()
        Me.MenuItemMusicStop = New System.Windows.Forms.MenuItem()
        Me.MenuItemTest = New System.Windows.Forms.MenuItem()
        Me.MenuItemLanguage = New System.Windows.Forms.MenuItem()
        Me.MenuItemDeutsch = New System.Windows.Forms.MenuItem()
        Me.MenuItemEnglisch = New System.Windows.Forms.MenuItem()
        Me.MenuItemGeschenk = New System.Windows.Forms.MenuItem()
        Me.MenuItemGiftFolderCreate = New System.Windows.Forms.MenuItem()
        Me.MenuItemGiftFolderImport = New System.Windows.Forms.MenuItem()
        Me.MenuItemGiftFolderLoad = New System.Windows.Forms.MenuItem()
        Me.MenuItemMyDir = New System.Windows.Forms.MenuItem()
        Me.MenuItemOwnPics = New System.Windows.Forms.MenuItem()
        Me.MenuItemOwnPicsCreate = New System.Windows.Forms.MenuItem()
        Me.MenuItemOwnPicsLoad = New System.Windows.Forms.MenuItem()
        Me.MenuItemOwnMusic = New System.Windows.Forms.MenuItem()
        Me.MenuItemOwnMusicCreate = New System.Windows.Forms.MenuItem()
        Me.MenuItemOwnMusicLoad = New System.Windows.Forms.MenuItem()
        Me.MenuItemMusicTitleChange = New System.Windows.Forms.MenuItem()
        Me.MenuItemSemDir = New System.Windows.Forms.MenuItem()
        Me.MenuItemSemPicsLoad = New System.Windows.Forms.MenuItem()
        Me.MenuItemSemMusicLoad = New System.Windows.Forms.MenuItem()
        Me.MenuItemSemMusicTitleChange = New System.Windows.Forms.MenuItem()
        Me.MenuItem10 = New System.Windows.Forms.MenuItem()
        Me.MenuItemSemHome = New System.Windows.Forms.MenuItem()
        Me.MenuItemSemInfo = New System.Windows.Forms.MenuItem()
        Me.MenuItemHilfe = New System.Windows.Forms.MenuItem()
        Me.OpenFileDialogPic1 = New System.Windows.Forms.OpenFileDialog()
        Me.LBxPic = New System.Windows.Forms.ListBox()
        Me.OpenFileDialogPic2 = New System.Windows.Forms.OpenFileDialog()
        Me.OpenFileDialogWave = New System.Windows.Forms.OpenFileDialog()
        Me.ListBoxMeineMusikWahl = New System.Windows.Forms.ListBox()
        Me.ListBoxNorsaniaMusikWahl = New System.Windows.Forms.ListBox()
        Me.OpenFileDialogGift = New System.Windows.Forms.OpenFileDialog()
        Me.OpenFileDialogFrontGift = New System.Windows.Forms.OpenFileDialog()
        Me.OpenFileDialogMusicGift = New System.Windows.Forms.OpenFileDialog()
        Me.FolderBrowserGiftDir = New System.Windows.Forms.FolderBrowserDialog()
        Me.SuspendLayout()
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItemDatei, Me.MenuItemEinstellungen, Me.MenuItemGeschenk, Me.MenuItemMyDir, Me.MenuItemSemDir, Me.MenuItem10})
        '
        'MenuItemDatei
        '
        Me.MenuItemDatei.Index = 0
        Me.MenuItemDatei.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItemBeenden, Me.MenuItemNew})
        Me.MenuItemDatei.Text = "&Datei"
        '
        'MenuItemBeenden
        '
        Me.MenuItemBeenden.Index = 0
        Me.MenuItemBeenden.Text = "&Beenden"
        '
        'MenuItemNew
        '
        Me.MenuItemNew.Index = 1
        Me.MenuItemNew.Text = "&Neustart"
        '
        'MenuItemEinstellungen
        '
        Me.MenuItemEinstellungen.Index = 1
        Me.MenuItemEinstellungen.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItemCalenderSetBack, Me.MenuItemMusicOnOff, Me.MenuItemMusicStop, Me.MenuItemTest, Me.MenuItemLanguage})
        Me.MenuItemEinstellungen.Text = "&Einstellungen"
        '
        'MenuItemCalenderSetBack
        '
        Me.MenuItemCalenderSetBack.Enabled = False
        Me.MenuItemCalenderSetBack.Index = 0
        Me.MenuItemCalenderSetBack.Text = "&Kalender zurücksetzen"
        '
        'MenuItemMusicOnOff
        '
        Me.MenuItemMusicOnOff.Checked = True
        Me.MenuItemMusicOnOff.Index = 1
        Me.MenuItemMusicOnOff.Text = "&Musik dauerhaft An/Aus"
        '
        'MenuItemMusicStop
        '
        Me.MenuItemMusicStop.Index = 2
        Me.MenuItemMusicStop.Text = "Musik &Stop"
        '
        'MenuItemTest
        '
        Me.MenuItemTest.Index = 3
        Me.MenuItemTest.Text = "&Test (Systemzeitumstellung auf 24.12.)"
        '
        'MenuItemLanguage
        '
        Me.MenuItemLanguage.Index = 4
        Me.MenuItemLanguage.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItemDeutsch, Me.MenuItemEnglisch})
        Me.MenuItemLanguage.Text = "S&prache"
        '
        'MenuItemDeutsch
        '
        Me.MenuItemDeutsch.Index = 0
        Me.MenuItemDeutsch.Text = "&Deutsch"
        '
        'MenuItemEnglisch
        '
        Me.MenuItemEnglisch.Index = 1
        Me.MenuItemEnglisch.Text = "&Englisch"
        '
        'MenuItemGeschenk
        '
        Me.MenuItemGeschenk.Index = 2
        Me.MenuItemGeschenk.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItemGiftFolderCreate, Me.MenuItemGiftFolderImport, Me.MenuItemGiftFolderLoad})
        Me.MenuItemGeschenk.Text = "&Geschenk "
        '
        'MenuItemGiftFolderCreate
        '
        Me.MenuItemGiftFolderCreate.Index = 0
        Me.MenuItemGiftFolderCreate.Text = "Geschenkordner &erstellen"
        '
        'MenuItemGiftFolderImport
        '
        Me.MenuItemGiftFolderImport.Index = 1
        Me.MenuItemGiftFolderImport.Text = "Geschenkordner &importieren"
        '
        'MenuItemGiftFolderLoad
        '
        Me.MenuItemGiftFolderLoad.Enabled = False
        Me.MenuItemGiftFolderLoad.Index = 2
        Me.MenuItemGiftFolderLoad.Text = "Geschenkordner &laden"
        '
        'MenuItemMyDir
        '
        Me.MenuItemMyDir.Index = 3
        Me.MenuItemMyDir.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItemOwnPics, Me.MenuItemOwnMusic})
        Me.MenuItemMyDir.Text = "&Mein Ordner"
        '
        'MenuItemOwnPics
        '
        Me.MenuItemOwnPics.Index = 0
        Me.MenuItemOwnPics.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItemOwnPicsCreate, Me.MenuItemOwnPicsLoad})
        Me.MenuItemOwnPics.Text = "&Bilder"
        '
        'MenuItemOwnPicsCreate
        '
        Me.MenuItemOwnPicsCreate.Index = 0
        Me.MenuItemOwnPicsCreate.Text = "&erstellen"
        '
        'MenuItemOwnPicsLoad
        '
        Me.MenuItemOwnPicsLoad.Index = 1
        Me.MenuItemOwnPicsLoad.Text = "&laden"
        '
        'MenuItemOwnMusic
        '
        Me.MenuItemOwnMusic.Index = 1
        Me.MenuItemOwnMusic.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItemOwnMusicCreate, Me.MenuItemOwnMusicLoad, Me.MenuItemMusicTitleChange})
        Me.MenuItemOwnMusic.Text = "&Musik"
        '
        'MenuItemOwnMusicCreate
        '
        Me.MenuItemOwnMusicCreate.Index = 0
        Me.MenuItemOwnMusicCreate.Text = "&hinzufügen (neues Lied)"
        '
        'MenuItemOwnMusicLoad
        '
        Me.MenuItemOwnMusicLoad.Index = 1
        Me.MenuItemOwnMusicLoad.Text = "&laden (letzten Titel)"
        '
        'MenuItemMusicTitleChange
        '
        Me.MenuItemMusicTitleChange.Index = 2
        Me.MenuItemMusicTitleChange.Text = "&Titel wechseln"
        '
        'MenuItemSemDir
        '
        Me.MenuItemSemDir.Index = 4
        Me.MenuItemSemDir.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItemSemPicsLoad, Me.MenuItemSemMusicLoad, Me.MenuItemSemMusicTitleChange})
        Me.MenuItemSemDir.Text = "Semib&a Ordner"
        '
        'MenuItemSemPicsLoad
        '
        Me.MenuItemSemPicsLoad.Index = 0
        Me.MenuItemSemPicsLoad.Text = "&Bilder laden"
        '
        'MenuItemSemMusicLoad
        '
        Me.MenuItemSemMusicLoad.Index = 1
        Me.MenuItemSemMusicLoad.Text = "M&usik laden"
        '
        'MenuItemSemMusicTitleChange
        '
        Me.MenuItemSemMusicTitleChange.Index = 2
        Me.MenuItemSemMusicTitleChange.Text = "&Titel wechseln"
        '
        'MenuItem10
        '
        Me.MenuItem10.Index = 5
        Me.MenuItem10.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItemSemHome, Me.MenuItemSemInfo, Me.MenuItemHilfe})
        Me.MenuItem10.Text = "&?"
        '
        'MenuItemSemHome
        '
        Me.MenuItemSemHome.Index = 0
        Me.MenuItemSemHome.Text = "&Norsania Home"
        '
        'MenuItemSemInfo
        '
        Me.MenuItemSemInfo.Index = 1
        Me.MenuItemSemInfo.Text = "&ProgrammInfos"
        '
        'MenuItemHilfe
        '
        Me.MenuItemHilfe.Index = 2
        Me.MenuItemHilfe.Text = "&Hilfe"
        '
        'OpenFileDialogPic1
        '
        Me.OpenFileDialogPic1.FileName = "OpenFileDialog1"
        '
        'LBxPic
        '
        Me.LBxPic.FormattingEnabled = True
        Me.LBxPic.ItemHeight = 15
        Me.LBxPic.Location = New System.Drawing.Point(500, 12)
        Me.LBxPic.Name = "LBxPic"
        Me.LBxPic.Size = New System.Drawing.Size(91, 49)
        Me.LBxPic.TabIndex = 0
        '
        'OpenFileDialogPic2
        '
        Me.OpenFileDialogPic2.FileName = "OpenFileDialog2"
        '
        'OpenFileDialogWave
        '
        Me.OpenFileDialogWave.FileName = "OpenFileDialog3"
        '
        'ListBoxMeineMusikWahl
        '
        Me.ListBoxMeineMusikWahl.FormattingEnabled = True
        Me.ListBoxMeineMusikWahl.ItemHeight = 15
        Me.ListBoxMeineMusikWahl.Location = New System.Drawing.Point(500, 85)
        Me.ListBoxMeineMusikWahl.Name = "ListBoxMeineMusikWahl"
        Me.ListBoxMeineMusikWahl.Size = New System.Drawing.Size(91, 64)
        Me.ListBoxMeineMusikWahl.TabIndex = 1
        Me.ListBoxMeineMusikWahl.Visible = False
        '
        'ListBoxNorsaniaMusikWahl
        '
        Me.ListBoxNorsaniaMusikWahl.FormattingEnabled = True
        Me.ListBoxNorsaniaMusikWahl.ItemHeight = 15
        Me.ListBoxNorsaniaMusikWahl.Location = New System.Drawing.Point(500, 132)
        Me.ListBoxNorsaniaMusikWahl.Name = "ListBoxNorsaniaMusikWahl"
        Me.ListBoxNorsaniaMusikWahl.Size = New System.Drawing.Size(91, 64)
        Me.ListBoxNorsaniaMusikWahl.TabIndex = 2
        Me.ListBoxNorsaniaMusikWahl.Visible = False
        '
        'OpenFileDialogGift
        '
        Me.OpenFileDialogGift.FileName = "OpenFileDialog1"
        '
        'OpenFileDialogFrontGift
        '
        Me.OpenFileDialogFrontGift.FileName = "OpenFileDialogFrontGift"
        '
        'OpenFileDialogMusicGift
        '
        Me.OpenFileDialogMusicGift.FileName = "OpenFileDialog1"
        '
        'frmMain
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(696, 428)
        Me.ControlBox = False
        Me.Controls.Add(Me.ListBoxNorsaniaMusikWahl)
        Me.Controls.Add(Me.ListBoxMeineMusikWahl)
        Me.Controls.Add(Me.LBxPic)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Menu = Me.MainMenu1
        Me.Name = "frmMain"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Adventskalender von Norsania "
        Me.TopMost = True
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
