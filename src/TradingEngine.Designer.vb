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
        Dgv_Portfolio = New DataGridView()
        Col_Company = New DataGridViewTextBoxColumn()
        Col_Ticker = New DataGridViewTextBoxColumn()
        CType(Dgv_Portfolio, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' ToolStrip1
        ' 
        ToolStrip1.Location = New Point(0, 0)
        ToolStrip1.Name = "ToolStrip1"
        ToolStrip1.Size = New Size(1584, 25)
        ToolStrip1.TabIndex = 0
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
        Controls.Add(Dgv_Portfolio)
        Controls.Add(ToolStrip1)
        Name = "TradingEngine"
        StartPosition = FormStartPosition.CenterScreen
        Text = "Share Trading Engine"
        CType(Dgv_Portfolio, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
        PerformLayout()
    End Sub

    Friend WithEvents ToolStrip1 As ToolStrip
    Friend WithEvents Dgv_Portfolio As DataGridView
    Friend WithEvents Col_Company As DataGridViewTextBoxColumn
    Friend WithEvents Col_Ticker As DataGridViewTextBoxColumn
End Class
