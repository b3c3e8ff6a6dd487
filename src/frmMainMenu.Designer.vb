<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMainMenu
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim UltraExplorerBarGroup1 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup
        Dim UltraExplorerBarItem1 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraExplorerBarItem2 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraExplorerBarItem3 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraExplorerBarItem5 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraExplorerBarGroup2 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup
        Dim UltraExplorerBarItem6 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem
        Dim UltraExplorerBarItem7 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMainMenu))
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.lblUser = New System.Windows.Forms.ToolStripStatusLabel
        Me.lblSQLServer = New System.Windows.Forms.ToolStripStatusLabel
        Me.lblComputerName = New System.Windows.Forms.ToolStripStatusLabel
        Me.lblIPAddress = New System.Windows.Forms.ToolStripStatusLabel
        Me.lblDBName = New System.Windows.Forms.ToolStripStatusLabel
        Me.pbImport = New System.Windows.Forms.ToolStripProgressBar
        Me.lblnstruction = New System.Windows.Forms.ToolStripStatusLabel
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.LogOffToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OptionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ConfiguratinApplicationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ConfigurationMachineToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PrintersToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.MachineIDToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ImportProductsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CreateUserToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.MainMenu = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBar
        Me.SetPrintingStationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.lblPrintingStation = New System.Windows.Forms.ToolStripStatusLabel
        Me.StatusStrip1.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.MainMenu, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblPrintingStation, Me.lblUser, Me.lblSQLServer, Me.lblComputerName, Me.lblIPAddress, Me.lblDBName, Me.pbImport, Me.lblnstruction})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 714)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(1018, 26)
        Me.StatusStrip1.TabIndex = 7
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'lblUser
        '
        Me.lblUser.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.lblUser.BorderStyle = System.Windows.Forms.Border3DStyle.Sunken
        Me.lblUser.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUser.Name = "lblUser"
        Me.lblUser.Size = New System.Drawing.Size(39, 21)
        Me.lblUser.Text = "User"
        '
        'lblSQLServer
        '
        Me.lblSQLServer.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.lblSQLServer.BorderStyle = System.Windows.Forms.Border3DStyle.Sunken
        Me.lblSQLServer.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSQLServer.Name = "lblSQLServer"
        Me.lblSQLServer.Size = New System.Drawing.Size(49, 21)
        Me.lblSQLServer.Text = "Server"
        '
        'lblComputerName
        '
        Me.lblComputerName.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.lblComputerName.BorderStyle = System.Windows.Forms.Border3DStyle.Sunken
        Me.lblComputerName.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblComputerName.Name = "lblComputerName"
        Me.lblComputerName.Size = New System.Drawing.Size(109, 21)
        Me.lblComputerName.Text = "Computer Name"
        '
        'lblIPAddress
        '
        Me.lblIPAddress.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.lblIPAddress.BorderStyle = System.Windows.Forms.Border3DStyle.Sunken
        Me.lblIPAddress.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIPAddress.Name = "lblIPAddress"
        Me.lblIPAddress.Size = New System.Drawing.Size(74, 21)
        Me.lblIPAddress.Text = "IP Address"
        '
        'lblDBName
        '
        Me.lblDBName.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.lblDBName.BorderStyle = System.Windows.Forms.Border3DStyle.Sunken
        Me.lblDBName.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDBName.Name = "lblDBName"
        Me.lblDBName.Size = New System.Drawing.Size(67, 21)
        Me.lblDBName.Text = "Database"
        '
        'pbImport
        '
        Me.pbImport.Name = "pbImport"
        Me.pbImport.Size = New System.Drawing.Size(150, 20)
        Me.pbImport.Step = 1
        '
        'lblnstruction
        '
        Me.lblnstruction.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.lblnstruction.BorderStyle = System.Windows.Forms.Border3DStyle.Sunken
        Me.lblnstruction.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblnstruction.Name = "lblnstruction"
        Me.lblnstruction.Size = New System.Drawing.Size(72, 21)
        Me.lblnstruction.Text = "lnstruction"
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.OptionToolStripMenuItem, Me.HelpToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(1018, 24)
        Me.MenuStrip1.TabIndex = 8
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LogOffToolStripMenuItem, Me.ExitToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(37, 20)
        Me.FileToolStripMenuItem.Text = "&File"
        '
        'LogOffToolStripMenuItem
        '
        Me.LogOffToolStripMenuItem.Name = "LogOffToolStripMenuItem"
        Me.LogOffToolStripMenuItem.Size = New System.Drawing.Size(114, 22)
        Me.LogOffToolStripMenuItem.Text = "&Log Off"
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(114, 22)
        Me.ExitToolStripMenuItem.Text = "&Exit"
        '
        'OptionToolStripMenuItem
        '
        Me.OptionToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ConfiguratinApplicationToolStripMenuItem, Me.ConfigurationMachineToolStripMenuItem, Me.CreateUserToolStripMenuItem})
        Me.OptionToolStripMenuItem.Name = "OptionToolStripMenuItem"
        Me.OptionToolStripMenuItem.Size = New System.Drawing.Size(56, 20)
        Me.OptionToolStripMenuItem.Text = "&Option"
        '
        'ConfiguratinApplicationToolStripMenuItem
        '
        Me.ConfiguratinApplicationToolStripMenuItem.Name = "ConfiguratinApplicationToolStripMenuItem"
        Me.ConfiguratinApplicationToolStripMenuItem.Size = New System.Drawing.Size(220, 22)
        Me.ConfiguratinApplicationToolStripMenuItem.Text = "Configuration - &Application"
        Me.ConfiguratinApplicationToolStripMenuItem.Visible = False
        '
        'ConfigurationMachineToolStripMenuItem
        '
        Me.ConfigurationMachineToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PrintersToolStripMenuItem, Me.MachineIDToolStripMenuItem, Me.ImportProductsToolStripMenuItem, Me.SetPrintingStationToolStripMenuItem})
        Me.ConfigurationMachineToolStripMenuItem.Name = "ConfigurationMachineToolStripMenuItem"
        Me.ConfigurationMachineToolStripMenuItem.Size = New System.Drawing.Size(220, 22)
        Me.ConfigurationMachineToolStripMenuItem.Text = "Configuration - &Machine"
        '
        'PrintersToolStripMenuItem
        '
        Me.PrintersToolStripMenuItem.Name = "PrintersToolStripMenuItem"
        Me.PrintersToolStripMenuItem.Size = New System.Drawing.Size(175, 22)
        Me.PrintersToolStripMenuItem.Text = "Label"
        '
        'MachineIDToolStripMenuItem
        '
        Me.MachineIDToolStripMenuItem.Name = "MachineIDToolStripMenuItem"
        Me.MachineIDToolStripMenuItem.Size = New System.Drawing.Size(175, 22)
        Me.MachineIDToolStripMenuItem.Text = "Machine ID"
        Me.MachineIDToolStripMenuItem.Visible = False
        '
        'ImportProductsToolStripMenuItem
        '
        Me.ImportProductsToolStripMenuItem.Name = "ImportProductsToolStripMenuItem"
        Me.ImportProductsToolStripMenuItem.Size = New System.Drawing.Size(175, 22)
        Me.ImportProductsToolStripMenuItem.Text = "Import Products"
        '
        'CreateUserToolStripMenuItem
        '
        Me.CreateUserToolStripMenuItem.Name = "CreateUserToolStripMenuItem"
        Me.CreateUserToolStripMenuItem.Size = New System.Drawing.Size(220, 22)
        Me.CreateUserToolStripMenuItem.Text = "&Create User"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.HelpToolStripMenuItem.Text = "&Help"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.SplitContainer1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 24)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1018, 690)
        Me.Panel1.TabIndex = 10
        '
        'SplitContainer1
        '
        Me.SplitContainer1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.MainMenu)
        Me.SplitContainer1.Size = New System.Drawing.Size(1018, 690)
        Me.SplitContainer1.SplitterDistance = 189
        Me.SplitContainer1.TabIndex = 0
        '
        'MainMenu
        '
        Me.MainMenu.Dock = System.Windows.Forms.DockStyle.Fill
        UltraExplorerBarItem1.Key = "Picking View"
        Appearance1.Image = My.Resources.Resources.Picking_Selected
        UltraExplorerBarItem1.Settings.AppearancesLarge.ActiveAppearance = Appearance1
        Appearance2.Image = My.Resources.Resources.Picking
        UltraExplorerBarItem1.Settings.AppearancesLarge.Appearance = Appearance2
        UltraExplorerBarItem1.Text = "Picking View"
        UltraExplorerBarItem2.Key = "Delivery View"
        Appearance3.Image = My.Resources.Resources.Delivery_Selected
        UltraExplorerBarItem2.Settings.AppearancesLarge.ActiveAppearance = Appearance3
        Appearance4.Image = My.Resources.Resources.Delivery
        UltraExplorerBarItem2.Settings.AppearancesLarge.Appearance = Appearance4
        UltraExplorerBarItem2.Text = "Delivery View"
        UltraExplorerBarItem3.Key = "Stocktake View"
        Appearance5.Image = My.Resources.Resources.Stocktake_Select
        UltraExplorerBarItem3.Settings.AppearancesLarge.ActiveAppearance = Appearance5
        Appearance6.Image = My.Resources.Resources.Stocktake
        UltraExplorerBarItem3.Settings.AppearancesLarge.Appearance = Appearance6
        UltraExplorerBarItem3.Text = "Stocktake View"
        UltraExplorerBarItem5.Key = "Product List"
        Appearance7.Image = My.Resources.Resources.Stocktake_Select
        UltraExplorerBarItem5.Settings.AppearancesLarge.ActiveAppearance = Appearance7
        Appearance8.Image = My.Resources.Resources.Stocktake
        UltraExplorerBarItem5.Settings.AppearancesLarge.Appearance = Appearance8
        UltraExplorerBarItem5.Text = "Product List"
        UltraExplorerBarGroup1.Items.AddRange(New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem() {UltraExplorerBarItem1, UltraExplorerBarItem2, UltraExplorerBarItem3, UltraExplorerBarItem5})
        UltraExplorerBarGroup1.Key = "Main Menu"
        UltraExplorerBarGroup1.Text = "Main Menu"
        UltraExplorerBarItem6.Key = "Application "
        UltraExplorerBarItem6.Text = "Application "
        UltraExplorerBarItem7.Key = "Machine"
        UltraExplorerBarItem7.Text = "Machine"
        UltraExplorerBarGroup2.Items.AddRange(New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem() {UltraExplorerBarItem6, UltraExplorerBarItem7})
        UltraExplorerBarGroup2.Key = "Configuration"
        UltraExplorerBarGroup2.Text = "Configuration"
        UltraExplorerBarGroup2.Visible = False
        Me.MainMenu.Groups.AddRange(New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup() {UltraExplorerBarGroup1, UltraExplorerBarGroup2})
        Me.MainMenu.GroupSettings.Style = CType(5, Infragistics.Win.UltraWinExplorerBar.GroupStyle)
        Me.MainMenu.ImageSizeLarge = New System.Drawing.Size(52, 52)
        Me.MainMenu.Location = New System.Drawing.Point(0, 0)
        Me.MainMenu.Name = "MainMenu"
        Me.MainMenu.Size = New System.Drawing.Size(185, 686)
        Me.MainMenu.Style = CType(1, Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarStyle)
        Me.MainMenu.TabIndex = 0
        '
        'SetPrintingStationToolStripMenuItem
        '
        Me.SetPrintingStationToolStripMenuItem.Name = "SetPrintingStationToolStripMenuItem"
        Me.SetPrintingStationToolStripMenuItem.Size = New System.Drawing.Size(175, 22)
        Me.SetPrintingStationToolStripMenuItem.Text = "Set Printing Station"
        '
        'lblPrintingStation
        '
        Me.lblPrintingStation.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.lblPrintingStation.BorderStyle = System.Windows.Forms.Border3DStyle.Sunken
        Me.lblPrintingStation.Name = "lblPrintingStation"
        Me.lblPrintingStation.Size = New System.Drawing.Size(93, 21)
        Me.lblPrintingStation.Text = "Printing Station"
        '
        'frmMainMenu
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1018, 740)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "frmMainMenu"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.MainMenu, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents lblnstruction As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lblUser As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lblSQLServer As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lblDBName As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lblIPAddress As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lblComputerName As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OptionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConfigurationMachineToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConfiguratinApplicationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CreateUserToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LogOffToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents PrintersToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pbImport As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents MachineIDToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents MainMenu As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBar
    Friend WithEvents ImportProductsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SetPrintingStationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblPrintingStation As System.Windows.Forms.ToolStripStatusLabel

End Class
