<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAbfrage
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmdJA = New System.Windows.Forms.Button()
        Me.cmdNEIN = New System.Windows.Forms.Button()
        Me.lblTitel = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(29, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(499, 39)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "Folgenden Titel übernehmen?"
        '
        'cmdJA
        '
        Me.cmdJA.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdJA.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdJA.Location = New System.Drawing.Point(100, 191)
        Me.cmdJA.Name = "cmdJA"
        Me.cmdJA.Size = New System.Drawing.Size(133, 62)
        Me.cmdJA.TabIndex = 9
        Me.cmdJA.Text = "JA"
        Me.cmdJA.UseVisualStyleBackColor = False
        '
        'cmdNEIN
        '
        Me.cmdNEIN.BackColor = System.Drawing.Color.Red
        Me.cmdNEIN.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.cmdNEIN.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdNEIN.Location = New System.Drawing.Point(403, 191)
        Me.cmdNEIN.Name = "cmdNEIN"
        Me.cmdNEIN.Size = New System.Drawing.Size(125, 62)
        Me.cmdNEIN.TabIndex = 10
        Me.cmdNEIN.Text = "NEIN"
        Me.cmdNEIN.UseVisualStyleBackColor = False
        '
        'lblTitel
        '
        Me.lblTitel.AutoSize = True
        Me.lblTitel.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblTitel.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitel.Location = New System.Drawing.Point(29, 83)
        Me.lblTitel.Name = "lblTitel"
        Me.lblTitel.Size = New System.Drawing.Size(117, 39)
        Me.lblTitel.TabIndex = 11
        Me.lblTitel.Text = "Titel..."
        '
        'frmAbfrage
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(669, 265)
        Me.Controls.Add(Me.lblTitel)
        Me.Controls.Add(Me.cmdNEIN)
        Me.Controls.Add(Me.cmdJA)
        Me.Controls.Add(Me.Label1)
        Me.Name = "frmAbfrage"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Abfrage"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmdJA As System.Windows.Forms.Button
    Friend WithEvents cmdNEIN As System.Windows.Forms.Button
    Friend WithEvents lblTitel As System.Windows.Forms.Label
End Class
