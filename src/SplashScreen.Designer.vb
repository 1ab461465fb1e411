<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public NotInheritable Class SplashScreen

    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer = Nothing

#Region " Clean up any resources being used. "
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        Try

            If disposing = True AndAlso (Not components Is Nothing) Then
                components.Dispose()
            End If

        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
#End Region

#Region " Windows Form Designer generated code "
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()

        Me.Label_Patienter = New System.Windows.Forms.Label
        Me.Label_Logiciel = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'Label_Patienter
        '
        Me.Label_Patienter.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label_Patienter.BackColor = System.Drawing.Color.Transparent
        Me.Label_Patienter.Font = New System.Drawing.Font(StringData.Table.LabelFontName(), 10.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Patienter.ForeColor = System.Drawing.Color.Black
        Me.Label_Patienter.Image = My.Resources.Splash_fx
        Me.Label_Patienter.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Label_Patienter.Location = New System.Drawing.Point(35, 90)
        Me.Label_Patienter.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.Label_Patienter.Name = StringData.Table.PatienterLabelName()
        Me.Label_Patienter.Padding = New System.Windows.Forms.Padding(13, 12, 13, 12)
        Me.Label_Patienter.Size = New System.Drawing.Size(421, 157)
        Me.Label_Patienter.TabIndex = 106
        Me.Label_Patienter.Text = StringData.Table.WaitMessage()
        Me.Label_Patienter.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label_Patienter.UseWaitCursor = True
        '
        'Label_Logiciel
        '
        Me.Label_Logiciel.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label_Logiciel.BackColor = System.Drawing.Color.Transparent
        Me.Label_Logiciel.Font = New System.Drawing.Font(StringData.Table.LabelFontName(), 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Logiciel.ForeColor = System.Drawing.Color.Maroon
        Me.Label_Logiciel.Location = New System.Drawing.Point(38, 38)
        Me.Label_Logiciel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_Logiciel.Name = StringData.Table.LogicielLabelName()
        Me.Label_Logiciel.Size = New System.Drawing.Size(417, 55)
        Me.Label_Logiciel.TabIndex = 107
        Me.Label_Logiciel.Text = StringData.Table.ProgramTitle()
        Me.Label_Logiciel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label_Logiciel.UseWaitCursor = True
        '
        'SplashScreen
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Gainsboro
        Me.BackgroundImage = My.Resources.Background
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.ClientSize = New System.Drawing.Size(478, 262)
        Me.ControlBox = False
        Me.Controls.Add(Me.Label_Patienter)
        Me.Controls.Add(Me.Label_Logiciel)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font(StringData.Table.FormFontName(), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.Black
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = StringData.Table.SplashFormName()
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.TransparencyKey = System.Drawing.Color.Gainsboro
        Me.UseWaitCursor = True
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Label_Patienter As System.Windows.Forms.Label
    Friend WithEvents Label_Logiciel As System.Windows.Forms.Label

#End Region

End Class
