Imports Nevron.UI.WinForm.Controls
Imports Nevron.Chart.WinForm

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormBug0value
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormBug0value))
        Me.NChartControl1 = New Nevron.Chart.WinForm.NChartControl()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.CheckBoxEnableGen = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        '
        'NChartControl1
        '
        Me.NChartControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                                           Or System.Windows.Forms.AnchorStyles.Left) _
                                          Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NChartControl1.AutoRefresh = False
        Me.NChartControl1.BackColor = System.Drawing.SystemColors.Control
        Me.NChartControl1.InputKeys = New System.Windows.Forms.Keys(-1) {}
        Me.NChartControl1.Location = New System.Drawing.Point(0, 49)
        Me.NChartControl1.Name = "NChartControl1"
        Me.NChartControl1.Size = New System.Drawing.Size(944, 459)
        Me.NChartControl1.State = CType(resources.GetObject("NChartControl1.State"), Nevron.Chart.WinForm.NState)
        Me.NChartControl1.TabIndex = 1
        Me.NChartControl1.Text = "NChartControl1"
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'CheckBoxEnableGen
        '
        Me.CheckBoxEnableGen.AutoSize = True
        Me.CheckBoxEnableGen.Location = New System.Drawing.Point(12, 12)
        Me.CheckBoxEnableGen.Name = "CheckBoxEnableGen"
        Me.CheckBoxEnableGen.Size = New System.Drawing.Size(166, 17)
        Me.CheckBoxEnableGen.TabIndex = 3
        Me.CheckBoxEnableGen.Text = "Activer générateur de nombre"
        Me.CheckBoxEnableGen.UseVisualStyleBackColor = True
        '
        'Form3
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(943, 507)
        Me.Controls.Add(Me.CheckBoxEnableGen)
        Me.Controls.Add(Me.NChartControl1)
        Me.Name = "Form3"
        Me.Text = "Demo graphique"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents NuiPanel1 As Nevron.UI.WinForm.Controls.NUIPanel
    Friend WithEvents NChartControl1 As Nevron.Chart.WinForm.NChartControl
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents CheckBoxEnableGen As System.Windows.Forms.CheckBox
End Class
