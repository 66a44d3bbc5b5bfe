<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TradingEngine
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
        components = New ComponentModel.Container()
        ToolStrip1 = New ToolStrip()
        Btn_Portfolio = New ToolStripButton()
        Btn_APIKey = New ToolStripButton()
        Btn_LoadData = New ToolStripButton()
        Btn_Register = New ToolStripButton()
        Lbl_Status = New ToolStripLabel()
        Btn_Help = New ToolStripDropDownButton()
        Btn_Exit = New ToolStripButton()
        Txt_Panel = New TextBox()
        Chart1 = New DataVisualization.Charting.Chart()
        Chk_Buy = New CheckBox()
        Chk_MAS = New CheckBox()
        ToolTip1 = New ToolTip(components)
        Grp_AddCompany = New GroupBox()
        Cmb_Region = New ComboBox()
        Cmb_Company = New ComboBox()
        Btn_Confirm = New Button()
        Dgv_Portfolio = New DataGridView()
        Col_Company = New DataGridViewTextBoxColumn()
        Col_Ticker = New DataGridViewTextBoxColumn()
        CType(Dgv_Portfolio, ComponentModel.ISupportInitialize).BeginInit()
        ToolStrip1.SuspendLayout()
        Grp_AddCompany.SuspendLayout()
        SuspendLayout()
        ' 
        ' ToolStrip1
        ' 
        ToolStrip1.Items.AddRange(New ToolStripItem() {Btn_Portfolio, Btn_APIKey, Btn_LoadData, Btn_Register, Btn_Help, Btn_Exit, Lbl_Status})
        ToolStrip1.Location = New Point(0, 0)
        ToolStrip1.Name = "ToolStrip1"
        ToolStrip1.Size = New Size(1584, 25)
        ToolStrip1.TabIndex = 0
        ' 
        ' Btn_Portfolio
        ' 
        Btn_Portfolio.Name = "Btn_Portfolio"
        Btn_Portfolio.Text = "Share Portfolio"
        ' 
        ' Btn_APIKey
        ' 
        Btn_APIKey.Name = "Btn_APIKey"
        Btn_APIKey.Text = "API Key"
        ' 
        ' Btn_LoadData
        ' 
        Btn_LoadData.Name = "Btn_LoadData"
        Btn_LoadData.Text = "Load Data"
        ' 
        ' Btn_Register
        ' 
        Btn_Register.Name = "Btn_Register"
        Btn_Register.Text = "Register"
        ' 
        ' Lbl_Status
        ' 
        Lbl_Status.Alignment = ToolStripItemAlignment.Right
        Lbl_Status.Name = "Lbl_Status"
        ' 
        ' Btn_Help
        ' 
        Btn_Help.Name = "Btn_Help"
        Btn_Help.Text = "Help"
        ' 
        ' Btn_Exit
        ' 
        Btn_Exit.Name = "Btn_Exit"
        Btn_Exit.Text = "Exit"
        ' 
        ' Txt_Panel
        ' 
        Txt_Panel.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        Txt_Panel.Location = New Point(400, 670)
        Txt_Panel.Multiline = True
        Txt_Panel.Name = "Txt_Panel"
        Txt_Panel.ReadOnly = True
        Txt_Panel.ScrollBars = ScrollBars.Vertical
        Txt_Panel.Size = New Size(1174, 315)
        Txt_Panel.TabIndex = 3
        ' 
        ' Chart1
        ' 
        Chart1.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        Chart1.Location = New Point(400, 60)
        Chart1.Name = "Chart1"
        Chart1.Size = New Size(1174, 600)
        Chart1.TabIndex = 4
        ' 
        ' Chk_Buy
        ' 
        Chk_Buy.AutoSize = True
        Chk_Buy.Checked = True
        Chk_Buy.CheckState = CheckState.Checked
        Chk_Buy.Location = New Point(400, 33)
        Chk_Buy.Name = "Chk_Buy"
        Chk_Buy.TabIndex = 5
        Chk_Buy.Text = "Buy/Sell"
        ' 
        ' Chk_MAS
        ' 
        Chk_MAS.AutoSize = True
        Chk_MAS.Checked = True
        Chk_MAS.CheckState = CheckState.Checked
        Chk_MAS.Location = New Point(500, 33)
        Chk_MAS.Name = "Chk_MAS"
        Chk_MAS.TabIndex = 6
        Chk_MAS.Text = "MAS"
        ' 
        ' ToolTip1
        ' 
        ToolTip1.OwnerDraw = True
        ' 
        ' Grp_AddCompany
        ' 
        Grp_AddCompany.Controls.Add(Cmb_Region)
        Grp_AddCompany.Controls.Add(Cmb_Company)
        Grp_AddCompany.Controls.Add(Btn_Confirm)
        Grp_AddCompany.Location = New Point(20, 60)
        Grp_AddCompany.Name = "Grp_AddCompany"
        Grp_AddCompany.Size = New Size(360, 130)
        Grp_AddCompany.TabIndex = 2
        Grp_AddCompany.Text = "Add a company: region, then company"
        Grp_AddCompany.Visible = False
        ' 
        ' Cmb_Region
        ' 
        Cmb_Region.DropDownStyle = ComboBoxStyle.DropDownList
        Cmb_Region.Location = New Point(10, 25)
        Cmb_Region.Name = "Cmb_Region"
        Cmb_Region.Size = New Size(100, 23)
        Cmb_Region.TabIndex = 0
        ' 
        ' Cmb_Company
        ' 
        Cmb_Company.DropDownStyle = ComboBoxStyle.DropDownList
        Cmb_Company.Location = New Point(120, 25)
        Cmb_Company.Name = "Cmb_Company"
        Cmb_Company.Size = New Size(230, 23)
        Cmb_Company.TabIndex = 1
        ' 
        ' Btn_Confirm
        ' 
        Btn_Confirm.Location = New Point(120, 70)
        Btn_Confirm.Name = "Btn_Confirm"
        Btn_Confirm.Size = New Size(110, 30)
        Btn_Confirm.TabIndex = 2
        Btn_Confirm.Text = "Confirm"
        ' 
        ' Dgv_Portfolio
        ' 
        Dgv_Portfolio.AllowUserToAddRows = False
        Dgv_Portfolio.AllowUserToDeleteRows = False
        Dgv_Portfolio.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left
        Dgv_Portfolio.Columns.AddRange(New DataGridViewColumn() {Col_Company, Col_Ticker})
        Dgv_Portfolio.Location = New Point(10, 35)
        Dgv_Portfolio.Name = "Dgv_Portfolio"
        Dgv_Portfolio.ReadOnly = True
        Dgv_Portfolio.RowHeadersVisible = False
        Dgv_Portfolio.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        Dgv_Portfolio.Size = New Size(380, 950)
        Dgv_Portfolio.TabIndex = 1
        ' 
        ' Col_Company
        ' 
        Col_Company.HeaderText = "Company"
        Col_Company.Name = "Col_Company"
        Col_Company.Width = 230
        ' 
        ' Col_Ticker
        ' 
        Col_Ticker.HeaderText = "Ticker"
        Col_Ticker.Name = "Col_Ticker"
        Col_Ticker.Width = 120
        ' 
        ' TradingEngine
        ' 
        AutoScaleDimensions = New SizeF(7F, 15F)
        AutoScaleMode = AutoScaleMode.Font
        ClientSize = New Size(1584, 1000)
        Controls.Add(Chk_MAS)
        Controls.Add(Chk_Buy)
        Controls.Add(Chart1)
        Controls.Add(Txt_Panel)
        Controls.Add(Grp_AddCompany)
        Controls.Add(Dgv_Portfolio)
        Controls.Add(ToolStrip1)
        Name = "TradingEngine"
        StartPosition = FormStartPosition.CenterScreen
        Text = "Share Trading Engine"
        CType(Dgv_Portfolio, ComponentModel.ISupportInitialize).EndInit()
        ToolStrip1.ResumeLayout(False)
        ToolStrip1.PerformLayout()
        Grp_AddCompany.ResumeLayout(False)
        ResumeLayout(False)
        PerformLayout()
    End Sub

    Friend WithEvents ToolStrip1 As ToolStrip
    Friend WithEvents Dgv_Portfolio As DataGridView
    Friend WithEvents Col_Company As DataGridViewTextBoxColumn
    Friend WithEvents Col_Ticker As DataGridViewTextBoxColumn
    Friend WithEvents Btn_Portfolio As ToolStripButton
    Friend WithEvents Btn_APIKey As ToolStripButton
    Friend WithEvents Btn_LoadData As ToolStripButton
    Friend WithEvents Btn_Register As ToolStripButton
    Friend WithEvents Lbl_Status As ToolStripLabel
    Friend WithEvents Btn_Help As ToolStripDropDownButton
    Friend WithEvents Btn_Exit As ToolStripButton
    Friend WithEvents Txt_Panel As TextBox
    Friend WithEvents Chart1 As DataVisualization.Charting.Chart
    Friend WithEvents Chk_Buy As CheckBox
    Friend WithEvents Chk_MAS As CheckBox
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents Grp_AddCompany As GroupBox
    Friend WithEvents Cmb_Region As ComboBox
    Friend WithEvents Cmb_Company As ComboBox
    Friend WithEvents Btn_Confirm As Button
End Class
