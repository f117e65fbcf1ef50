<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class main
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.pro = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.tpro = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.com = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.tcom = New System.Windows.Forms.TextBox()
        Me.Bpuntuali = New System.Windows.Forms.Button()
        Me.Blineari = New System.Windows.Forms.Button()
        Me.Bstampe = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.pro)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.tpro)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.com)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.tcom)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(360, 130)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Comune oggetto dell'indagine"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(10, 28)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "Codice provincia"
        '
        'pro
        '
        Me.pro.Location = New System.Drawing.Point(120, 25)
        Me.pro.Name = "pro"
        Me.pro.Size = New System.Drawing.Size(60, 20)
        Me.pro.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(10, 54)
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "Provincia"
        '
        'tpro
        '
        Me.tpro.Location = New System.Drawing.Point(120, 51)
        Me.tpro.Name = "tpro"
        Me.tpro.Size = New System.Drawing.Size(225, 20)
        Me.tpro.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(10, 80)
        Me.Label3.Name = "Label3"
        Me.Label3.Text = "Codice comune"
        '
        'com
        '
        Me.com.Location = New System.Drawing.Point(120, 77)
        Me.com.Name = "com"
        Me.com.Size = New System.Drawing.Size(60, 20)
        Me.com.TabIndex = 3
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(10, 106)
        Me.Label4.Name = "Label4"
        Me.Label4.Text = "Comune"
        '
        'tcom
        '
        Me.tcom.Location = New System.Drawing.Point(120, 103)
        Me.tcom.Name = "tcom"
        Me.tcom.Size = New System.Drawing.Size(225, 20)
        Me.tcom.TabIndex = 4
        '
        'Bpuntuali
        '
        Me.Bpuntuali.Location = New System.Drawing.Point(12, 155)
        Me.Bpuntuali.Name = "Bpuntuali"
        Me.Bpuntuali.Size = New System.Drawing.Size(112, 40)
        Me.Bpuntuali.TabIndex = 5
        Me.Bpuntuali.Text = "Siti puntuali"
        '
        'Blineari
        '
        Me.Blineari.Location = New System.Drawing.Point(136, 155)
        Me.Blineari.Name = "Blineari"
        Me.Blineari.Size = New System.Drawing.Size(112, 40)
        Me.Blineari.TabIndex = 6
        Me.Blineari.Text = "Siti lineari"
        '
        'Bstampe
        '
        Me.Bstampe.Location = New System.Drawing.Point(260, 155)
        Me.Bstampe.Name = "Bstampe"
        Me.Bstampe.Size = New System.Drawing.Size(112, 40)
        Me.Bstampe.TabIndex = 7
        Me.Bstampe.Text = "Stampe"
        '
        'main
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(384, 210)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Bpuntuali)
        Me.Controls.Add(Me.Blineari)
        Me.Controls.Add(Me.Bstampe)
        Me.Name = "main"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ZenleBex - Microzonazione sismica"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents pro As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents tpro As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents com As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents tcom As System.Windows.Forms.TextBox
    Friend WithEvents Bpuntuali As System.Windows.Forms.Button
    Friend WithEvents Blineari As System.Windows.Forms.Button
    Friend WithEvents Bstampe As System.Windows.Forms.Button
End Class
