<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class essaiLinearGauge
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(essaiLinearGauge))
        Me.NChartControl1 = New Nevron.Chart.WinForm.NChartControl()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.CheckBoxEnableGen = New System.Windows.Forms.CheckBox()
        Me.ButtonResetZoom = New System.Windows.Forms.Button()
        Me.ButtonPrint = New System.Windows.Forms.Button()
        Me.NChartControl2 = New Nevron.Chart.WinForm.NChartControl()
        Me.NChartControl3 = New Nevron.Chart.WinForm.NChartControl()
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
        Me.NChartControl1.Location = New System.Drawing.Point(0, 64)
        Me.NChartControl1.Name = "NChartControl1"
        Me.NChartControl1.Size = New System.Drawing.Size(869, 505)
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
        'ButtonResetZoom
        '
        Me.ButtonResetZoom.Location = New System.Drawing.Point(191, 8)
        Me.ButtonResetZoom.Name = "ButtonResetZoom"
        Me.ButtonResetZoom.Size = New System.Drawing.Size(148, 23)
        Me.ButtonResetZoom.TabIndex = 4
        Me.ButtonResetZoom.Text = "Réinitialisation des axes"
        Me.ButtonResetZoom.UseVisualStyleBackColor = True
        '
        'ButtonPrint
        '
        Me.ButtonPrint.Location = New System.Drawing.Point(842, 8)
        Me.ButtonPrint.Name = "ButtonPrint"
        Me.ButtonPrint.Size = New System.Drawing.Size(89, 23)
        Me.ButtonPrint.TabIndex = 5
        Me.ButtonPrint.Text = "Imprimer graph"
        Me.ButtonPrint.UseVisualStyleBackColor = True
        '
        'NChartControl2
        '
        Me.NChartControl2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NChartControl2.AutoRefresh = False
        Me.NChartControl2.BackColor = System.Drawing.SystemColors.Control
        Me.NChartControl2.InputKeys = New System.Windows.Forms.Keys(-1) {}
        Me.NChartControl2.Location = New System.Drawing.Point(345, 2)
        Me.NChartControl2.Name = "NChartControl2"
        Me.NChartControl2.Size = New System.Drawing.Size(227, 56)
        Me.NChartControl2.State = CType(resources.GetObject("NChartControl2.State"), Nevron.Chart.WinForm.NState)
        Me.NChartControl2.TabIndex = 7
        Me.NChartControl2.Text = "NChartControl2"
        '
        'NChartControl3
        '
        Me.NChartControl3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NChartControl3.AutoRefresh = False
        Me.NChartControl3.BackColor = System.Drawing.SystemColors.Control
        Me.NChartControl3.InputKeys = New System.Windows.Forms.Keys(-1) {}
        Me.NChartControl3.Location = New System.Drawing.Point(896, 37)
        Me.NChartControl3.Name = "NChartControl3"
        Me.NChartControl3.Size = New System.Drawing.Size(25, 80)
        Me.NChartControl3.State = CType(resources.GetObject("NChartControl3.State"), Nevron.Chart.WinForm.NState)
        Me.NChartControl3.TabIndex = 9
        Me.NChartControl3.Text = "NChartControl3"
        '
        'essaiLinearGauge
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(943, 568)
        Me.Controls.Add(Me.NChartControl3)
        Me.Controls.Add(Me.NChartControl2)
        Me.Controls.Add(Me.ButtonPrint)
        Me.Controls.Add(Me.ButtonResetZoom)
        Me.Controls.Add(Me.CheckBoxEnableGen)
        Me.Controls.Add(Me.NChartControl1)
        Me.MinimumSize = New System.Drawing.Size(600, 400)
        Me.Name = "essaiLinearGauge"
        Me.Text = "Demo graphique"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents NuiPanel1 As Nevron.UI.WinForm.Controls.NUIPanel
    Friend WithEvents NChartControl1 As Nevron.Chart.WinForm.NChartControl
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents CheckBoxEnableGen As System.Windows.Forms.CheckBox
    Friend WithEvents ButtonResetZoom As System.Windows.Forms.Button
    Friend WithEvents ButtonPrint As System.Windows.Forms.Button
    Friend WithEvents NChartControl2 As Nevron.Chart.WinForm.NChartControl
    Friend WithEvents NChartControl3 As Nevron.Chart.WinForm.NChartControl
End Class
