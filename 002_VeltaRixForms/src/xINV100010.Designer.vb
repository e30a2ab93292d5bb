<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xINV100010
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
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

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.LabelUUID = New System.Windows.Forms.Label()
        Me.TextBoxXml = New System.Windows.Forms.TextBox()
        Me.PanelBotones = New System.Windows.Forms.Panel()
        Me.ButtonCerrar = New System.Windows.Forms.Button()
        Me.PanelBotones.SuspendLayout()
        Me.SuspendLayout()
        '
        'LabelUUID
        '
        Me.LabelUUID.Dock = System.Windows.Forms.DockStyle.Top
        Me.LabelUUID.Name = "LabelUUID"
        Me.LabelUUID.Padding = New System.Windows.Forms.Padding(6, 0, 0, 0)
        Me.LabelUUID.Size = New System.Drawing.Size(784, 28)
        Me.LabelUUID.TabIndex = 2
        Me.LabelUUID.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBoxXml
        '
        Me.TextBoxXml.BackColor = System.Drawing.SystemColors.Window
        Me.TextBoxXml.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBoxXml.Font = New System.Drawing.Font("Courier New", 9.0!)
        Me.TextBoxXml.Multiline = True
        Me.TextBoxXml.Name = "TextBoxXml"
        Me.TextBoxXml.ReadOnly = True
        Me.TextBoxXml.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TextBoxXml.TabIndex = 1
        Me.TextBoxXml.WordWrap = False
        '
        'PanelBotones
        '
        Me.PanelBotones.Controls.Add(Me.ButtonCerrar)
        Me.PanelBotones.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelBotones.Name = "PanelBotones"
        Me.PanelBotones.Size = New System.Drawing.Size(784, 40)
        Me.PanelBotones.TabIndex = 0
        '
        'ButtonCerrar
        '
        Me.ButtonCerrar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonCerrar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCerrar.Location = New System.Drawing.Point(690, 8)
        Me.ButtonCerrar.Name = "ButtonCerrar"
        Me.ButtonCerrar.Size = New System.Drawing.Size(85, 25)
        Me.ButtonCerrar.TabIndex = 0
        Me.ButtonCerrar.Text = "Cerrar"
        '
        'xINV100010
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.ButtonCerrar
        Me.ClientSize = New System.Drawing.Size(784, 561)
        Me.Controls.Add(Me.TextBoxXml)
        Me.Controls.Add(Me.PanelBotones)
        Me.Controls.Add(Me.LabelUUID)
        Me.MinimizeBox = False
        Me.Name = "xINV100010"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Visor XML"
        Me.PanelBotones.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LabelUUID As System.Windows.Forms.Label
    Friend WithEvents TextBoxXml As System.Windows.Forms.TextBox
    Friend WithEvents PanelBotones As System.Windows.Forms.Panel
    Friend WithEvents ButtonCerrar As System.Windows.Forms.Button
End Class
