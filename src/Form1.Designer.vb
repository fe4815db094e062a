<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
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
        Me.components = New System.ComponentModel.Container()
        Me.CmdEnde = New System.Windows.Forms.Button()
        Me.CmdSpielen = New System.Windows.Forms.Button()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.CmdStufe = New System.Windows.Forms.Button()
        Me.CmdTempo = New System.Windows.Forms.Button()
        Me.CmdTonsignal = New System.Windows.Forms.Button()
        Me.cmdÜben = New System.Windows.Forms.Button()
        Me.CmdVerlassen = New System.Windows.Forms.Button()
        Me.TxtFeld = New System.Windows.Forms.TextBox()
        Me.button1 = New System.Windows.Forms.Button()
        Me.TxtHilfe = New System.Windows.Forms.TextBox()
        Me.LblTxt = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'CmdEnde
        '
        Me.CmdEnde.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CmdEnde.Location = New System.Drawing.Point(200, 500)
        Me.CmdEnde.Name = "CmdEnde"
        Me.CmdEnde.Size = New System.Drawing.Size(75, 23)
        Me.CmdEnde.TabIndex = 3
        Me.CmdEnde.Text = "Ende"
        Me.CmdEnde.UseVisualStyleBackColor = True
        '
        'CmdSpielen
        '
        Me.CmdSpielen.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CmdSpielen.Location = New System.Drawing.Point(100, 500)
        Me.CmdSpielen.Name = "CmdSpielen"
        Me.CmdSpielen.Size = New System.Drawing.Size(75, 23)
        Me.CmdSpielen.TabIndex = 2
        Me.CmdSpielen.Text = "Spielen"
        Me.CmdSpielen.UseVisualStyleBackColor = True
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'CmdStufe
        '
        Me.CmdStufe.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CmdStufe.Location = New System.Drawing.Point(10, 550)
        Me.CmdStufe.Name = "CmdStufe"
        Me.CmdStufe.Size = New System.Drawing.Size(75, 23)
        Me.CmdStufe.TabIndex = 4
        Me.CmdStufe.Text = "Stufe"
        Me.CmdStufe.UseVisualStyleBackColor = True
        '
        'CmdTempo
        '
        Me.CmdTempo.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CmdTempo.Location = New System.Drawing.Point(100, 550)
        Me.CmdTempo.Name = "CmdTempo"
        Me.CmdTempo.Size = New System.Drawing.Size(75, 23)
        Me.CmdTempo.TabIndex = 5
        Me.CmdTempo.Text = "Tempo"
        Me.CmdTempo.UseVisualStyleBackColor = True
        '
        'CmdTonsignal
        '
        Me.CmdTonsignal.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CmdTonsignal.Location = New System.Drawing.Point(200, 550)
        Me.CmdTonsignal.Name = "CmdTonsignal"
        Me.CmdTonsignal.Size = New System.Drawing.Size(75, 23)
        Me.CmdTonsignal.TabIndex = 6
        Me.CmdTonsignal.Text = "Tonsignal"
        Me.CmdTonsignal.UseVisualStyleBackColor = True
        '
        'cmdÜben
        '
        Me.cmdÜben.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdÜben.Location = New System.Drawing.Point(10, 500)
        Me.cmdÜben.Name = "cmdÜben"
        Me.cmdÜben.Size = New System.Drawing.Size(75, 23)
        Me.cmdÜben.TabIndex = 1
        Me.cmdÜben.Text = "Üben"
        Me.cmdÜben.UseVisualStyleBackColor = True
        '
        'CmdVerlassen
        '
        Me.CmdVerlassen.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CmdVerlassen.Location = New System.Drawing.Point(50, 10)
        Me.CmdVerlassen.Name = "CmdVerlassen"
        Me.CmdVerlassen.Size = New System.Drawing.Size(75, 23)
        Me.CmdVerlassen.TabIndex = 8
        Me.CmdVerlassen.Text = "Verlassen"
        Me.CmdVerlassen.UseVisualStyleBackColor = True
        Me.CmdVerlassen.Visible = False
        '
        'TxtFeld
        '
        Me.TxtFeld.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtFeld.Location = New System.Drawing.Point(20, 600)
        Me.TxtFeld.Name = "TxtFeld"
        Me.TxtFeld.Size = New System.Drawing.Size(200, 20)
        Me.TxtFeld.TabIndex = 1
        Me.TxtFeld.Visible = False
        '
        'button1
        '
        Me.button1.Location = New System.Drawing.Point(16, 16)
        Me.button1.Name = "button1"
        Me.button1.Size = New System.Drawing.Size(75, 23)
        Me.button1.TabIndex = 10
        Me.button1.Text = "Button1"
        Me.button1.UseVisualStyleBackColor = True
        Me.button1.Visible = False
        '
        'TxtHilfe
        '
        Me.TxtHilfe.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtHilfe.Location = New System.Drawing.Point(10, 10)
        Me.TxtHilfe.Multiline = True
        Me.TxtHilfe.Name = "TxtHilfe"
        Me.TxtHilfe.ReadOnly = True
        Me.TxtHilfe.Size = New System.Drawing.Size(400, 400)
        Me.TxtHilfe.TabIndex = 0
        '
        'LblTxt
        '
        Me.LblTxt.AutoSize = True
        Me.LblTxt.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.LblTxt.Location = New System.Drawing.Point(20, 600)
        Me.LblTxt.Name = "LblTxt"
        Me.LblTxt.Size = New System.Drawing.Size(39, 13)
        Me.LblTxt.TabIndex = 11
        Me.LblTxt.Text = "Label1"
        Me.LblTxt.Visible = False
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(800, 450)
        Me.Controls.Add(Me.LblTxt)
        Me.Controls.Add(Me.TxtHilfe)
        Me.Controls.Add(Me.button1)
        Me.Controls.Add(Me.TxtFeld)
        Me.Controls.Add(Me.CmdVerlassen)
        Me.Controls.Add(Me.cmdÜben)
        Me.Controls.Add(Me.CmdTonsignal)
        Me.Controls.Add(Me.CmdTempo)
        Me.Controls.Add(Me.CmdStufe)
        Me.Controls.Add(Me.CmdSpielen)
        Me.Controls.Add(Me.CmdEnde)
        Me.Name = "Form1"
        Me.Text = "Form1"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents CmdEnde As System.Windows.Forms.Button
    Friend WithEvents CmdSpielen As System.Windows.Forms.Button
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents CmdStufe As System.Windows.Forms.Button
    Friend WithEvents CmdTempo As System.Windows.Forms.Button
    Friend WithEvents CmdTonsignal As System.Windows.Forms.Button
    Friend WithEvents cmdÜben As System.Windows.Forms.Button
    Friend WithEvents CmdVerlassen As System.Windows.Forms.Button
    Friend WithEvents TxtFeld As System.Windows.Forms.TextBox
    Friend WithEvents button1 As System.Windows.Forms.Button
    Friend WithEvents TxtHilfe As TextBox
    Friend WithEvents LblTxt As Label
End Class
