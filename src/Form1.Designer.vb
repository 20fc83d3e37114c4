<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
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

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.BWorkDecom = New System.ComponentModel.BackgroundWorker()
        Me.BkWSelectVolume = New System.ComponentModel.BackgroundWorker()
        Me.BkWDiskpartEnd = New System.ComponentModel.BackgroundWorker()
        Me.BkWListDisk = New System.ComponentModel.BackgroundWorker()
        Me.OpenFileDialogIso = New System.Windows.Forms.OpenFileDialog()
        Me.BCWmd5 = New System.ComponentModel.BackgroundWorker()
        Me.BkwUsbList = New System.ComponentModel.BackgroundWorker()
        Me.BkwLabel = New System.ComponentModel.BackgroundWorker()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.BWorkDecomp2 = New System.ComponentModel.BackgroundWorker()
        Me.BkWF32L = New System.ComponentModel.BackgroundWorker()
        Me.FormSkin1 = New MiviDex.FormSkin()
        Me.GrpbUSB = New MiviDex.FlatGroupBox()
        Me.LbSizeDrive = New MiviDex.FlatLabel()
        Me.LbInfoSize = New MiviDex.FlatLabel()
        Me.LbChrono = New MiviDex.FlatLabel()
        Me.LbFUsb = New System.Windows.Forms.Label()
        Me.RdBNTFS = New System.Windows.Forms.RadioButton()
        Me.RdBFat32 = New System.Windows.Forms.RadioButton()
        Me.BtnRefreshDisk = New System.Windows.Forms.Button()
        Me.CmbUsbDisks = New MiviDex.FlatComboBox()
        Me.BtnValidDisk = New MiviDex.FlatButton()
        Me.RtxbUsbDisks = New System.Windows.Forms.RichTextBox()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.FlatLabel2 = New MiviDex.FlatLabel()
        Me.GrpHome = New MiviDex.FlatGroupBox()
        Me.LbMd5Info = New MiviDex.FlatLabel()
        Me.CkBMd5 = New MiviDex.FlatCheckBox()
        Me.LbMd5 = New MiviDex.FlatLabel()
        Me.BtnIsoPath = New MiviDex.FlatButton()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.FlatLabel1 = New MiviDex.FlatLabel()
        Me.PGB = New System.Windows.Forms.ProgressBar()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.TxtCons = New System.Windows.Forms.TextBox()
        Me.LbWelcome = New MiviDex.FlatLabel()
        Me.FlatClose1 = New MiviDex.FlatClose()
        Me.FlatMini1 = New MiviDex.FlatMini()
        Me.FormSkin1.SuspendLayout()
        Me.GrpbUSB.SuspendLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpHome.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BWorkDecom
        '
        '
        'OpenFileDialogIso
        '
        Me.OpenFileDialogIso.Filter = "Bravoto ISO|*.iso"
        Me.OpenFileDialogIso.Title = "Choisir l'image ISO d'Bravoto"
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'FormSkin1
        '
        Me.FormSkin1.BackColor = System.Drawing.Color.White
        Me.FormSkin1.BaseColor = System.Drawing.Color.FromArgb(CType(CType(31, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(31, Byte), Integer))
        Me.FormSkin1.BorderColor = System.Drawing.Color.Gray
        Me.FormSkin1.Controls.Add(Me.GrpbUSB)
        Me.FormSkin1.Controls.Add(Me.GrpHome)
        Me.FormSkin1.Controls.Add(Me.PGB)
        Me.FormSkin1.Controls.Add(Me.PictureBox2)
        Me.FormSkin1.Controls.Add(Me.TxtCons)
        Me.FormSkin1.Controls.Add(Me.LbWelcome)
        Me.FormSkin1.Controls.Add(Me.FlatClose1)
        Me.FormSkin1.Controls.Add(Me.FlatMini1)
        Me.FormSkin1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FormSkin1.FlatColor = System.Drawing.Color.LightSkyBlue
        Me.FormSkin1.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.FormSkin1.HeaderColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(47, Byte), Integer), CType(CType(49, Byte), Integer))
        Me.FormSkin1.HeaderMaximize = False
        Me.FormSkin1.Location = New System.Drawing.Point(0, 0)
        Me.FormSkin1.Name = "FormSkin1"
        Me.FormSkin1.Size = New System.Drawing.Size(586, 559)
        Me.FormSkin1.TabIndex = 0
        Me.FormSkin1.Text = "   Bravoto USB Media Creation Tool"
        '
        'GrpbUSB
        '
        Me.GrpbUSB.BackColor = System.Drawing.Color.Transparent
        Me.GrpbUSB.BaseColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(70, Byte), Integer), CType(CType(73, Byte), Integer))
        Me.GrpbUSB.Controls.Add(Me.LbSizeDrive)
        Me.GrpbUSB.Controls.Add(Me.LbInfoSize)
        Me.GrpbUSB.Controls.Add(Me.LbChrono)
        Me.GrpbUSB.Controls.Add(Me.LbFUsb)
        Me.GrpbUSB.Controls.Add(Me.RdBNTFS)
        Me.GrpbUSB.Controls.Add(Me.RdBFat32)
        Me.GrpbUSB.Controls.Add(Me.BtnRefreshDisk)
        Me.GrpbUSB.Controls.Add(Me.CmbUsbDisks)
        Me.GrpbUSB.Controls.Add(Me.BtnValidDisk)
        Me.GrpbUSB.Controls.Add(Me.RtxbUsbDisks)
        Me.GrpbUSB.Controls.Add(Me.PictureBox3)
        Me.GrpbUSB.Controls.Add(Me.FlatLabel2)
        Me.GrpbUSB.Enabled = False
        Me.GrpbUSB.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GrpbUSB.Location = New System.Drawing.Point(5, 229)
        Me.GrpbUSB.Name = "GrpbUSB"
        Me.GrpbUSB.ShowText = True
        Me.GrpbUSB.Size = New System.Drawing.Size(579, 213)
        Me.GrpbUSB.TabIndex = 109
        Me.GrpbUSB.Text = "Média USB"
        '
        'LbSizeDrive
        '
        Me.LbSizeDrive.AutoSize = True
        Me.LbSizeDrive.BackColor = System.Drawing.Color.Transparent
        Me.LbSizeDrive.Font = New System.Drawing.Font("Segoe UI", 8.0!)
        Me.LbSizeDrive.ForeColor = System.Drawing.Color.White
        Me.LbSizeDrive.Location = New System.Drawing.Point(26, 180)
        Me.LbSizeDrive.Name = "LbSizeDrive"
        Me.LbSizeDrive.Size = New System.Drawing.Size(65, 13)
        Me.LbSizeDrive.TabIndex = 117
        Me.LbSizeDrive.Text = "LbSizeDrive"
        Me.LbSizeDrive.Visible = False
        '
        'LbInfoSize
        '
        Me.LbInfoSize.AutoSize = True
        Me.LbInfoSize.BackColor = System.Drawing.Color.Maroon
        Me.LbInfoSize.Font = New System.Drawing.Font("Segoe UI", 8.0!)
        Me.LbInfoSize.ForeColor = System.Drawing.Color.White
        Me.LbInfoSize.Location = New System.Drawing.Point(134, 128)
        Me.LbInfoSize.Name = "LbInfoSize"
        Me.LbInfoSize.Size = New System.Drawing.Size(170, 26)
        Me.LbInfoSize.TabIndex = 116
        Me.LbInfoSize.Text = "FAT32 : Votre média USB " & Global.Microsoft.VisualBasic.vbCrLf & "ne doit pas dépasser 32 GO !     "
        '
        'LbChrono
        '
        Me.LbChrono.AutoSize = True
        Me.LbChrono.BackColor = System.Drawing.Color.Transparent
        Me.LbChrono.Font = New System.Drawing.Font("Segoe UI", 8.0!)
        Me.LbChrono.ForeColor = System.Drawing.Color.White
        Me.LbChrono.Location = New System.Drawing.Point(22, 146)
        Me.LbChrono.Name = "LbChrono"
        Me.LbChrono.Size = New System.Drawing.Size(58, 13)
        Me.LbChrono.TabIndex = 18
        Me.LbChrono.Text = "LbChrono"
        Me.LbChrono.Visible = False
        '
        'LbFUsb
        '
        Me.LbFUsb.AutoSize = True
        Me.LbFUsb.Location = New System.Drawing.Point(12, 125)
        Me.LbFUsb.Name = "LbFUsb"
        Me.LbFUsb.Size = New System.Drawing.Size(110, 21)
        Me.LbFUsb.TabIndex = 17
        Me.LbFUsb.Text = " LbFormatUSB"
        Me.LbFUsb.Visible = False
        '
        'RdBNTFS
        '
        Me.RdBNTFS.AutoSize = True
        Me.RdBNTFS.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RdBNTFS.ForeColor = System.Drawing.Color.White
        Me.RdBNTFS.Location = New System.Drawing.Point(253, 94)
        Me.RdBNTFS.Name = "RdBNTFS"
        Me.RdBNTFS.Size = New System.Drawing.Size(56, 21)
        Me.RdBNTFS.TabIndex = 15
        Me.RdBNTFS.Text = "NTFS"
        Me.RdBNTFS.UseVisualStyleBackColor = True
        '
        'RdBFat32
        '
        Me.RdBFat32.AutoSize = True
        Me.RdBFat32.Checked = True
        Me.RdBFat32.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RdBFat32.ForeColor = System.Drawing.Color.White
        Me.RdBFat32.Location = New System.Drawing.Point(135, 85)
        Me.RdBFat32.Name = "RdBFat32"
        Me.RdBFat32.Size = New System.Drawing.Size(111, 38)
        Me.RdBFat32.TabIndex = 16
        Me.RdBFat32.TabStop = True
        Me.RdBFat32.Text = "FAT32 " & Global.Microsoft.VisualBasic.vbCrLf & "(recommandé)"
        Me.RdBFat32.UseVisualStyleBackColor = True
        '
        'BtnRefreshDisk
        '
        Me.BtnRefreshDisk.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.BtnRefreshDisk.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnRefreshDisk.Image = CType(resources.GetObject("BtnRefreshDisk.Image"), System.Drawing.Image)
        Me.BtnRefreshDisk.Location = New System.Drawing.Point(264, 54)
        Me.BtnRefreshDisk.Name = "BtnRefreshDisk"
        Me.BtnRefreshDisk.Size = New System.Drawing.Size(25, 24)
        Me.BtnRefreshDisk.TabIndex = 16
        Me.BtnRefreshDisk.UseVisualStyleBackColor = False
        '
        'CmbUsbDisks
        '
        Me.CmbUsbDisks.BackColor = System.Drawing.Color.Gray
        Me.CmbUsbDisks.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmbUsbDisks.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbUsbDisks.DropDownHeight = 98
        Me.CmbUsbDisks.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbUsbDisks.Font = New System.Drawing.Font("Segoe UI", 11.0!)
        Me.CmbUsbDisks.ForeColor = System.Drawing.Color.White
        Me.CmbUsbDisks.FormattingEnabled = True
        Me.CmbUsbDisks.HoverColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(180, Byte), Integer))
        Me.CmbUsbDisks.IntegralHeight = False
        Me.CmbUsbDisks.ItemHeight = 18
        Me.CmbUsbDisks.Location = New System.Drawing.Point(137, 53)
        Me.CmbUsbDisks.Name = "CmbUsbDisks"
        Me.CmbUsbDisks.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CmbUsbDisks.Size = New System.Drawing.Size(121, 24)
        Me.CmbUsbDisks.TabIndex = 3
        '
        'BtnValidDisk
        '
        Me.BtnValidDisk.BackColor = System.Drawing.Color.Transparent
        Me.BtnValidDisk.BaseColor = System.Drawing.Color.FromArgb(CType(CType(120, Byte), Integer), CType(CType(112, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.BtnValidDisk.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnValidDisk.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.BtnValidDisk.Location = New System.Drawing.Point(133, 161)
        Me.BtnValidDisk.Name = "BtnValidDisk"
        Me.BtnValidDisk.Rounded = False
        Me.BtnValidDisk.Size = New System.Drawing.Size(172, 32)
        Me.BtnValidDisk.TabIndex = 7
        Me.BtnValidDisk.Text = "Valider"
        Me.BtnValidDisk.TextColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(243, Byte), Integer))
        '
        'RtxbUsbDisks
        '
        Me.RtxbUsbDisks.BackColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(70, Byte), Integer), CType(CType(73, Byte), Integer))
        Me.RtxbUsbDisks.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.RtxbUsbDisks.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RtxbUsbDisks.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.RtxbUsbDisks.Location = New System.Drawing.Point(317, 53)
        Me.RtxbUsbDisks.Name = "RtxbUsbDisks"
        Me.RtxbUsbDisks.ReadOnly = True
        Me.RtxbUsbDisks.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Vertical
        Me.RtxbUsbDisks.Size = New System.Drawing.Size(251, 140)
        Me.RtxbUsbDisks.TabIndex = 4
        Me.RtxbUsbDisks.Text = ""
        Me.RtxbUsbDisks.Visible = False
        '
        'PictureBox3
        '
        Me.PictureBox3.Image = CType(resources.GetObject("PictureBox3.Image"), System.Drawing.Image)
        Me.PictureBox3.Location = New System.Drawing.Point(22, 53)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(71, 69)
        Me.PictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox3.TabIndex = 9
        Me.PictureBox3.TabStop = False
        '
        'FlatLabel2
        '
        Me.FlatLabel2.AutoSize = True
        Me.FlatLabel2.BackColor = System.Drawing.Color.Transparent
        Me.FlatLabel2.Font = New System.Drawing.Font("Segoe UI Semilight", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FlatLabel2.ForeColor = System.Drawing.Color.White
        Me.FlatLabel2.Location = New System.Drawing.Point(126, 18)
        Me.FlatLabel2.Name = "FlatLabel2"
        Me.FlatLabel2.Size = New System.Drawing.Size(230, 21)
        Me.FlatLabel2.TabIndex = 5
        Me.FlatLabel2.Text = "Choisir le disque USB à formater"
        '
        'GrpHome
        '
        Me.GrpHome.BackColor = System.Drawing.Color.Transparent
        Me.GrpHome.BaseColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(70, Byte), Integer), CType(CType(73, Byte), Integer))
        Me.GrpHome.Controls.Add(Me.LbMd5Info)
        Me.GrpHome.Controls.Add(Me.CkBMd5)
        Me.GrpHome.Controls.Add(Me.LbMd5)
        Me.GrpHome.Controls.Add(Me.BtnIsoPath)
        Me.GrpHome.Controls.Add(Me.PictureBox1)
        Me.GrpHome.Controls.Add(Me.FlatLabel1)
        Me.GrpHome.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GrpHome.Location = New System.Drawing.Point(2, 113)
        Me.GrpHome.Name = "GrpHome"
        Me.GrpHome.ShowText = True
        Me.GrpHome.Size = New System.Drawing.Size(582, 126)
        Me.GrpHome.TabIndex = 108
        Me.GrpHome.Text = "ISO Bravoto"
        '
        'LbMd5Info
        '
        Me.LbMd5Info.AutoSize = True
        Me.LbMd5Info.BackColor = System.Drawing.Color.Transparent
        Me.LbMd5Info.Font = New System.Drawing.Font("Segoe UI", 8.0!)
        Me.LbMd5Info.ForeColor = System.Drawing.Color.White
        Me.LbMd5Info.Location = New System.Drawing.Point(317, 51)
        Me.LbMd5Info.Name = "LbMd5Info"
        Me.LbMd5Info.Size = New System.Drawing.Size(58, 13)
        Me.LbMd5Info.TabIndex = 14
        Me.LbMd5Info.Text = "MD5 ISO :"
        Me.LbMd5Info.Visible = False
        '
        'CkBMd5
        '
        Me.CkBMd5.BackColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(70, Byte), Integer), CType(CType(73, Byte), Integer))
        Me.CkBMd5.BaseColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(47, Byte), Integer), CType(CType(49, Byte), Integer))
        Me.CkBMd5.BorderColor = System.Drawing.Color.PowderBlue
        Me.CkBMd5.Checked = True
        Me.CkBMd5.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CkBMd5.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        Me.CkBMd5.Location = New System.Drawing.Point(136, 88)
        Me.CkBMd5.Name = "CkBMd5"
        Me.CkBMd5.Options = MiviDex.FlatCheckBox._Options.Style1
        Me.CkBMd5.Size = New System.Drawing.Size(146, 22)
        Me.CkBMd5.TabIndex = 13
        Me.CkBMd5.Text = "Vérifier le hash MD5"
        '
        'LbMd5
        '
        Me.LbMd5.AutoSize = True
        Me.LbMd5.BackColor = System.Drawing.Color.Transparent
        Me.LbMd5.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.LbMd5.ForeColor = System.Drawing.Color.White
        Me.LbMd5.Location = New System.Drawing.Point(318, 67)
        Me.LbMd5.Name = "LbMd5"
        Me.LbMd5.Size = New System.Drawing.Size(220, 15)
        Me.LbMd5.TabIndex = 11
        Me.LbMd5.Text = "Ici s'affichera le MD5 de Windows Bravoto"
        Me.LbMd5.Visible = False
        '
        'BtnIsoPath
        '
        Me.BtnIsoPath.BackColor = System.Drawing.Color.Transparent
        Me.BtnIsoPath.BaseColor = System.Drawing.Color.FromArgb(CType(CType(120, Byte), Integer), CType(CType(112, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.BtnIsoPath.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnIsoPath.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.BtnIsoPath.Location = New System.Drawing.Point(137, 49)
        Me.BtnIsoPath.Name = "BtnIsoPath"
        Me.BtnIsoPath.Rounded = False
        Me.BtnIsoPath.Size = New System.Drawing.Size(155, 32)
        Me.BtnIsoPath.TabIndex = 10
        Me.BtnIsoPath.Text = "Choisir l'ISO"
        Me.BtnIsoPath.TextColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(243, Byte), Integer))
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(28, 47)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(60, 60)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 9
        Me.PictureBox1.TabStop = False
        '
        'FlatLabel1
        '
        Me.FlatLabel1.AutoSize = True
        Me.FlatLabel1.BackColor = System.Drawing.Color.Transparent
        Me.FlatLabel1.Font = New System.Drawing.Font("Segoe UI Semilight", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FlatLabel1.ForeColor = System.Drawing.Color.White
        Me.FlatLabel1.Location = New System.Drawing.Point(130, 17)
        Me.FlatLabel1.Name = "FlatLabel1"
        Me.FlatLabel1.Size = New System.Drawing.Size(307, 21)
        Me.FlatLabel1.TabIndex = 5
        Me.FlatLabel1.Text = "Choisir l'iso d'Bravoto 10.4-1805 ou LTSC-1801"
        '
        'PGB
        '
        Me.PGB.BackColor = System.Drawing.Color.Black
        Me.PGB.Location = New System.Drawing.Point(-4, 46)
        Me.PGB.MarqueeAnimationSpeed = 50
        Me.PGB.Name = "PGB"
        Me.PGB.Size = New System.Drawing.Size(594, 10)
        Me.PGB.TabIndex = 115
        Me.PGB.Visible = False
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(7, 6)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(27, 34)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox2.TabIndex = 114
        Me.PictureBox2.TabStop = False
        '
        'TxtCons
        '
        Me.TxtCons.BackColor = System.Drawing.Color.FromArgb(CType(CType(31, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(31, Byte), Integer))
        Me.TxtCons.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TxtCons.Font = New System.Drawing.Font("Consolas", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCons.ForeColor = System.Drawing.SystemColors.Window
        Me.TxtCons.Location = New System.Drawing.Point(3, 443)
        Me.TxtCons.Multiline = True
        Me.TxtCons.Name = "TxtCons"
        Me.TxtCons.ReadOnly = True
        Me.TxtCons.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TxtCons.Size = New System.Drawing.Size(581, 114)
        Me.TxtCons.TabIndex = 107
        Me.TxtCons.Text = "Bravoto USB Media Creation Tool" & Global.Microsoft.VisualBasic.vbCrLf
        '
        'LbWelcome
        '
        Me.LbWelcome.AutoSize = True
        Me.LbWelcome.BackColor = System.Drawing.Color.Transparent
        Me.LbWelcome.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LbWelcome.ForeColor = System.Drawing.Color.White
        Me.LbWelcome.Location = New System.Drawing.Point(14, 64)
        Me.LbWelcome.Name = "LbWelcome"
        Me.LbWelcome.Size = New System.Drawing.Size(317, 42)
        Me.LbWelcome.TabIndex = 113
        Me.LbWelcome.Text = "Créer un support d'installation USB d'Bravoto." & Global.Microsoft.VisualBasic.vbCrLf & "Un média USB de 8 Go ou plus est requis."
        '
        'FlatClose1
        '
        Me.FlatClose1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FlatClose1.BackColor = System.Drawing.Color.White
        Me.FlatClose1.BaseColor = System.Drawing.Color.Maroon
        Me.FlatClose1.Font = New System.Drawing.Font("Marlett", 10.0!)
        Me.FlatClose1.Location = New System.Drawing.Point(556, 12)
        Me.FlatClose1.Name = "FlatClose1"
        Me.FlatClose1.Size = New System.Drawing.Size(18, 18)
        Me.FlatClose1.TabIndex = 112
        Me.FlatClose1.Text = "FlatClose1"
        Me.FlatClose1.TextColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(243, Byte), Integer))
        '
        'FlatMini1
        '
        Me.FlatMini1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FlatMini1.BackColor = System.Drawing.Color.White
        Me.FlatMini1.BaseColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(47, Byte), Integer), CType(CType(49, Byte), Integer))
        Me.FlatMini1.Font = New System.Drawing.Font("Marlett", 12.0!)
        Me.FlatMini1.Location = New System.Drawing.Point(532, 12)
        Me.FlatMini1.Name = "FlatMini1"
        Me.FlatMini1.Size = New System.Drawing.Size(18, 18)
        Me.FlatMini1.TabIndex = 111
        Me.FlatMini1.Text = "FlatMini1"
        Me.FlatMini1.TextColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(243, Byte), Integer))
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(31, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(31, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(586, 559)
        Me.Controls.Add(Me.FormSkin1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "Form1"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Bravoto USB Media Creation Tool"
        Me.TransparencyKey = System.Drawing.Color.Fuchsia
        Me.FormSkin1.ResumeLayout(False)
        Me.FormSkin1.PerformLayout()
        Me.GrpbUSB.ResumeLayout(False)
        Me.GrpbUSB.PerformLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpHome.ResumeLayout(False)
        Me.GrpHome.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub


    Friend WithEvents BWorkDecom As ComponentModel.BackgroundWorker
    Friend WithEvents FormSkin1 As FormSkin
    Friend WithEvents GrpHome As FlatGroupBox
    Friend WithEvents BtnValidDisk As FlatButton
    Friend WithEvents CmbUsbDisks As FlatComboBox
    Friend WithEvents RtxbUsbDisks As RichTextBox
    Friend WithEvents FlatLabel1 As FlatLabel
    Friend WithEvents TxtCons As TextBox
    Friend WithEvents FlatClose1 As FlatClose
    Friend WithEvents FlatMini1 As FlatMini
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents LbWelcome As FlatLabel
    Friend WithEvents PictureBox2 As PictureBox
    Friend WithEvents BkWSelectVolume As ComponentModel.BackgroundWorker
    Friend WithEvents BkWDiskpartEnd As ComponentModel.BackgroundWorker
    Friend WithEvents BkWListDisk As ComponentModel.BackgroundWorker
    Friend WithEvents GrpbUSB As FlatGroupBox
    Friend WithEvents PictureBox3 As PictureBox
    Friend WithEvents FlatLabel2 As FlatLabel
    Friend WithEvents BtnIsoPath As FlatButton
    Friend WithEvents OpenFileDialogIso As OpenFileDialog
    Friend WithEvents PGB As ProgressBar
    Friend WithEvents LbMd5 As FlatLabel
    Friend WithEvents BCWmd5 As ComponentModel.BackgroundWorker
    Friend WithEvents BkwUsbList As ComponentModel.BackgroundWorker
    Friend WithEvents CkBMd5 As FlatCheckBox
    Friend WithEvents LbMd5Info As FlatLabel
    Friend WithEvents BkwLabel As ComponentModel.BackgroundWorker
    Friend WithEvents BtnRefreshDisk As Button
    Friend WithEvents RdBNTFS As RadioButton
    Friend WithEvents RdBFat32 As RadioButton
    Friend WithEvents LbFUsb As Label
    Friend WithEvents Timer1 As Timer
    Friend WithEvents LbChrono As FlatLabel
    Friend WithEvents LbInfoSize As FlatLabel
    Friend WithEvents BWorkDecomp2 As ComponentModel.BackgroundWorker
    Friend WithEvents LbSizeDrive As FlatLabel
    Friend WithEvents BkWF32L As ComponentModel.BackgroundWorker
End Class
