<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
   Inherits System.Windows.Forms.Form

   'Form 重写 Dispose，以清理组件列表。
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

   'Windows 窗体设计器所必需的
   Private components As System.ComponentModel.IContainer

   '注意: 以下过程是 Windows 窗体设计器所必需的
   '可以使用 Windows 窗体设计器修改它。
   '不要使用代码编辑器修改它。
   <System.Diagnostics.DebuggerStepThrough()> _
   Private Sub InitializeComponent()
      Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
      Me.LstBoxESN = New System.Windows.Forms.ComboBox()
      Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
      Me.StatusBar = New System.Windows.Forms.ToolStripStatusLabel()
      Me.ToolStripStatusLabelCount = New System.Windows.Forms.ToolStripStatusLabel()
      Me.ToolStripStatusLabelTop = New System.Windows.Forms.ToolStripStatusLabel()
      Me.TextBoxInput = New System.Windows.Forms.TextBox()
      Me.TextBoxCHN = New System.Windows.Forms.TextBox()
      Me.StatusStrip1.SuspendLayout()
      Me.SuspendLayout()
      '
      'LstBoxESN
      '
      resources.ApplyResources(Me.LstBoxESN, "LstBoxESN")
      Me.LstBoxESN.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
      Me.LstBoxESN.FormattingEnabled = True
      Me.LstBoxESN.Name = "LstBoxESN"
      '
      'StatusStrip1
      '
      Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StatusBar, Me.ToolStripStatusLabelCount, Me.ToolStripStatusLabelTop})
      resources.ApplyResources(Me.StatusStrip1, "StatusStrip1")
      Me.StatusStrip1.Name = "StatusStrip1"
      '
      'StatusBar
      '
      Me.StatusBar.Name = "StatusBar"
      resources.ApplyResources(Me.StatusBar, "StatusBar")
      '
      'ToolStripStatusLabelCount
      '
      Me.ToolStripStatusLabelCount.Name = "ToolStripStatusLabelCount"
      resources.ApplyResources(Me.ToolStripStatusLabelCount, "ToolStripStatusLabelCount")
      '
      'ToolStripStatusLabelTop
      '
      resources.ApplyResources(Me.ToolStripStatusLabelTop, "ToolStripStatusLabelTop")
      Me.ToolStripStatusLabelTop.IsLink = True
      Me.ToolStripStatusLabelTop.Name = "ToolStripStatusLabelTop"
      '
      'TextBoxInput
      '
      resources.ApplyResources(Me.TextBoxInput, "TextBoxInput")
      Me.TextBoxInput.Name = "TextBoxInput"
      '
      'TextBoxCHN
      '
      resources.ApplyResources(Me.TextBoxCHN, "TextBoxCHN")
      Me.TextBoxCHN.Name = "TextBoxCHN"
      Me.TextBoxCHN.ReadOnly = True
      '
      'Form1
      '
      resources.ApplyResources(Me, "$this")
      Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
      Me.Controls.Add(Me.TextBoxInput)
      Me.Controls.Add(Me.TextBoxCHN)
      Me.Controls.Add(Me.StatusStrip1)
      Me.Controls.Add(Me.LstBoxESN)
      Me.Name = "Form1"
      Me.Opacity = 0.9R
      Me.TopMost = True
      Me.StatusStrip1.ResumeLayout(False)
      Me.StatusStrip1.PerformLayout()
      Me.ResumeLayout(False)
      Me.PerformLayout()

   End Sub
   Friend WithEvents LstBoxESN As System.Windows.Forms.ComboBox
   Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
   Friend WithEvents StatusBar As System.Windows.Forms.ToolStripStatusLabel
   Friend WithEvents ToolStripStatusLabelCount As System.Windows.Forms.ToolStripStatusLabel
   Friend WithEvents TextBoxInput As System.Windows.Forms.TextBox
   Friend WithEvents TextBoxCHN As System.Windows.Forms.TextBox
   Friend WithEvents ToolStripStatusLabelTop As System.Windows.Forms.ToolStripStatusLabel
End Class
