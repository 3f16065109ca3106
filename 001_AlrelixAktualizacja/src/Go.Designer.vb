<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Go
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
    Friend WithEvents StatusStrip As System.Windows.Forms.StatusStrip
    Friend WithEvents Label_Informacja As System.Windows.Forms.Label
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Go))
        Me.StatusStrip = New System.Windows.Forms.StatusStrip()
        Me.Label_Informacja = New System.Windows.Forms.Label()
        Me.Button_Zamknij = New System.Windows.Forms.Button()
        Me.Button_Aktualizuj = New System.Windows.Forms.Button()
        Me.Timer = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'StatusStrip
        '
        Me.StatusStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Visible
        Me.StatusStrip.Location = New System.Drawing.Point(0, 200)
        Me.StatusStrip.Name = "StatusStrip"
        Me.StatusStrip.Size = New System.Drawing.Size(584, 22)
        Me.StatusStrip.TabIndex = 4
        Me.StatusStrip.Text = "StatusStrip1"
        '
        'Label_Informacja
        '
        Me.Label_Informacja.BackColor = System.Drawing.Color.Transparent
        Me.Label_Informacja.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label_Informacja.ForeColor = System.Drawing.Color.White
        Me.Label_Informacja.Location = New System.Drawing.Point(24, 26)
        Me.Label_Informacja.Name = "Label_Informacja"
        Me.Label_Informacja.Size = New System.Drawing.Size(535, 107)
        Me.Label_Informacja.TabIndex = 0
        Me.Label_Informacja.Text = "Informacja"
        '
        'Button_Zamknij
        '
        Me.Button_Zamknij.Location = New System.Drawing.Point(484, 156)
        Me.Button_Zamknij.Name = "Button_Zamknij"
        Me.Button_Zamknij.Size = New System.Drawing.Size(75, 23)
        Me.Button_Zamknij.TabIndex = 5
        Me.Button_Zamknij.Text = "Zamknij"
        Me.Button_Zamknij.UseVisualStyleBackColor = True
        '
        'Button_Aktualizuj
        '
        Me.Button_Aktualizuj.Location = New System.Drawing.Point(403, 156)
        Me.Button_Aktualizuj.Name = "Button_Aktualizuj"
        Me.Button_Aktualizuj.Size = New System.Drawing.Size(75, 23)
        Me.Button_Aktualizuj.TabIndex = 6
        Me.Button_Aktualizuj.Text = "Aktualizuj"
        Me.Button_Aktualizuj.UseVisualStyleBackColor = True
        '
        'Timer
        '
        '
        'Go
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Black
        Me.ClientSize = New System.Drawing.Size(584, 222)
        Me.Controls.Add(Me.Button_Aktualizuj)
        Me.Controls.Add(Me.Button_Zamknij)
        Me.Controls.Add(Me.StatusStrip)
        Me.Controls.Add(Me.Label_Informacja)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Go"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sollelix (c) "
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Button_Zamknij As System.Windows.Forms.Button
    Friend WithEvents Button_Aktualizuj As System.Windows.Forms.Button
    Friend WithEvents Timer As System.Windows.Forms.Timer

End Class
