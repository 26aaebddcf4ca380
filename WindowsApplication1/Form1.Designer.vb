<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Button1 = New System.Windows.Forms.Button
        Me.ToolTipEx1 = New SydeVex.ToolTipEx.SydeVex.WinControls.ToolTipEx
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(96, 96)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 0
        Me.Button1.Text = "Button1"
        Me.ToolTipEx1.SetToolTip(Me.Button1, "Ceci est le contenu du tooltip !")
        Me.Button1.UseVisualStyleBackColor = True
        '
        'ToolTipEx1
        '
        Me.ToolTipEx1.AssociatedControl = Me.Button1
        Me.ToolTipEx1.AutoSize = True
        Me.ToolTipEx1.BackColor = System.Drawing.Color.CornflowerBlue
        Me.ToolTipEx1.Content = "Contenu interne"
        Me.ToolTipEx1.ContentFont = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolTipEx1.ContentImage = Nothing
        Me.ToolTipEx1.ContentPriority = SydeVex.ToolTipEx.SydeVex.WinControls.ToolTipEx.eContentPriority.AssociatedControlToolTipContent
        Me.ToolTipEx1.GradientColor = System.Drawing.Color.Cornsilk
        Me.ToolTipEx1.Margin = 15
        Me.ToolTipEx1.OwnerDraw = True
        Me.ToolTipEx1.Size = New System.Drawing.Size(320, 240)
        Me.ToolTipEx1.TitleFont = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolTipEx1.TitleHeight = 100
        Me.ToolTipEx1.TitleImage = Nothing
        Me.ToolTipEx1.ToolTipTitle = "test"
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(292, 266)
        Me.Controls.Add(Me.Button1)
        Me.Name = "Form1"
        Me.Text = "Form1"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolTipEx1 As SydeVex.ToolTipEx.SydeVex.WinControls.ToolTipEx
    Friend WithEvents Button1 As System.Windows.Forms.Button

End Class
